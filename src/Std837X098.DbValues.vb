Partial Friend Class Std837X098

    ''' <summary>
    ''' Copies one claim row into this object's fields, one column at a time. curRow must not be
    ''' Nothing, and its table must contain every column named below. A missing column raises
    ''' ArgumentException at its Item call and ends the method there. The row is only read, never
    ''' written back.
    ''' </summary>
    Private Sub AssingDbValues(ByVal curRow As DataRow)
        ' All assignments share one Try and run in the order written. If a column read or
        ' conversion fails, the failure is logged and thrown on, so the report stops and returns
        ' False rather than build a claim from a half-read row.
        Try
            ' Every block tests IsDBNull before touching the value. Without this test, a null text
            ' column would come back as an empty string from DBNull's ToString. A null date or
            ' number would throw InvalidCastException in its conversion and stop every later
            ' assignment.
            If IsDBNull(curRow.Item("ins_id2")) Then
                ins_id2 = Nothing
            Else
                ' Only DBNull becomes Nothing. A non-null empty or blank string is stored as it
                ' is, so a check for Nothing alone will treat "" as a present value.
                ins_id2 = curRow.Item("ins_id2").ToString()
            End If

            ' Text is copied without trimming. If the column is a fixed-width character type, its
            ' padding spaces stay in the field.
            If IsDBNull(curRow.Item("FIRST_NAME")) Then
                ' Each name part goes into its own field, with no joining and no trimming. A row
                ' that has only LAST_NAME set leaves First_Name and Middle_Name as Nothing.
                First_Name = Nothing
            Else
                ' When the column holds a String, ToString returns the same text, so case and
                ' inner spacing stay as stored. For any other column type, the field gets whatever
                ' that type's ToString produces.
                First_Name = curRow.Item("FIRST_NAME").ToString()
            End If
            ' DataRow looks up the column name in the table's column collection, which falls back
            ' to a case-insensitive match when no exact-case name exists. So "Middle_Name" also
            ' finds a column named MIDDLE_NAME. Each block looks the name up twice, once for the
            ' null test and once for the read.
            If IsDBNull(curRow.Item("Middle_Name")) Then
                Middle_Name = Nothing
            Else
                Middle_Name = curRow.Item("Middle_Name").ToString()
            End If
            If IsDBNull(curRow.Item("LAST_NAME")) Then
                ' Last_Name is read independently of the other name parts. A null here does not
                ' stop First_Name or Middle_Name from holding a value.
                Last_Name = Nothing
            Else
                Last_Name = curRow.Item("LAST_NAME").ToString()
            End If

            ' credentials is free text copied as stored. This method checks it against no list of
            ' allowed values.
            If IsDBNull(curRow.Item("credentials")) Then
                credentials = Nothing
            Else
                credentials = curRow.Item("credentials").ToString()
            End If

            ' A null SSN_Number leaves the field Nothing. No placeholder such as a row of zeros is
            ' put in its place.
            If IsDBNull(curRow.Item("SSN_Number")) Then
                SSN_Number = Nothing
            Else
                ' The value is kept as text exactly as ToString returns it, with no reformatting
                ' or dash removal here. If the column is numeric, ToString drops leading zeros, so
                ' a number starting with 0 comes back shorter.
                SSN_Number = curRow.Item("SSN_Number").ToString()
            End If

            If IsDBNull(curRow.Item("birth_date")) Then
                ' If birth_date is a plain Date rather than a nullable one, assigning Nothing
                ' stores Date.MinValue. A missing birth date then becomes a real date value
                ' instead of an absent one. The same holds for every date field set to Nothing
                ' below.
                birth_date = Nothing
            Else
                ' Convert.ToDateTime returns a stored DateTime unchanged, but it parses a text
                ' value with the current culture. Day and month can therefore swap between
                ' machines with different regional settings. Text that cannot be parsed throws
                ' FormatException and ends the method here. The same applies to every date column
                ' read this way.
                birth_date = Convert.ToDateTime(curRow.Item("birth_date"))
            End If

            ' sex keeps its raw text and is not mapped to a code. "M", "m" and "Male" therefore
            ' remain three distinct values after this read.
            If IsDBNull(curRow.Item("sex")) Then
                sex = Nothing
            Else
                sex = curRow.Item("sex").ToString()
            End If


            ' Address1 and Address2 are filled independently. If Address1 is null and Address2 is
            ' set, the text stays in Address2 and is not moved up into Address1.
            If IsDBNull(curRow.Item("Address1")) Then
                Address1 = Nothing
            Else
                Address1 = curRow.Item("Address1").ToString()
            End If
            If IsDBNull(curRow.Item("Address2")) Then
                Address2 = Nothing
            Else
                Address2 = curRow.Item("Address2").ToString()
            End If

            ' City, state and zip are three separate reads. A null in one does not blank the
            ' others, so a partial address can reach the fields.
            If IsDBNull(curRow.Item("city")) Then
                city = Nothing
            Else
                city = curRow.Item("city").ToString()
            End If
            If IsDBNull(curRow.Item("state")) Then
                state = Nothing
            Else
                ' state keeps the case it was stored in. Nothing here converts it to upper case or
                ' checks its length.
                state = curRow.Item("state").ToString()
            End If
            If IsDBNull(curRow.Item("zip_code")) Then
                zip_code = Nothing
            Else
                ' The same leading-zero rule applies to every zip column: a numeric column turns a
                ' code that starts with 0 into a shorter string, while a text column keeps it.
                zip_code = curRow.Item("zip_code").ToString()
            End If

            ' The phone text keeps any punctuation and spaces it has in the table. Digits are not
            ' extracted or counted here.
            If IsDBNull(curRow.Item("phone1")) Then
                phone1 = Nothing
            Else
                phone1 = curRow.Item("phone1").ToString()
            End If

            ' parent_type is copied as text, with no mapping to a fixed set of values.
            If IsDBNull(curRow.Item("parent_type")) Then
                parent_type = Nothing
            Else
                parent_type = curRow.Item("parent_type").ToString()
            End If

            ' Convert.ToDateTime keeps the time-of-day part of a DateTime column value. A visit
            ' stored at 14:30 keeps 14:30 in pv_visit_date rather than being cut to midnight.
            If IsDBNull(curRow.Item("pv_visit_date")) Then
                pv_visit_date = Nothing
            Else
                ' pv_visit_date is not compared with the hospital dates or with from_Date and
                ' to_Date. A visit date outside those ranges is kept as read.
                pv_visit_date = Convert.ToDateTime(curRow.Item("pv_visit_date"))
            End If

            ' pv_to_hosp_date is read before pv_from_hosp_date, but the two are independent.
            ' Nothing checks their order or fills one from the other when it is null.
            If IsDBNull(curRow.Item("pv_to_hosp_date")) Then
                pv_to_hosp_date = Nothing
            Else
                pv_to_hosp_date = Convert.ToDateTime(curRow.Item("pv_to_hosp_date"))
            End If

            If IsDBNull(curRow.Item("pv_from_hosp_date")) Then
                pv_from_hosp_date = Nothing
            Else
                pv_from_hosp_date = Convert.ToDateTime(curRow.Item("pv_from_hosp_date"))
            End If

            ' Each diagnosis column is read on its own. A null pv_diag2 leaves a gap and does not
            ' shift pv_diag3 or pv_diag4 down.
            If IsDBNull(curRow.Item("pv_diag1")) Then
                ' A null first diagnosis leaves pv_diag1 Nothing, even when pv_diag2 holds a
                ' value.
                pv_diag1 = Nothing
            Else
                ' Diagnosis codes are kept as text. A code stored with a decimal point keeps the
                ' point, and no format check is applied here.
                pv_diag1 = curRow.Item("pv_diag1").ToString()
            End If

            If IsDBNull(curRow.Item("pv_diag2")) Then
                pv_diag2 = Nothing
            Else
                pv_diag2 = curRow.Item("pv_diag2").ToString()
            End If

            If IsDBNull(curRow.Item("pv_diag3")) Then
                pv_diag3 = Nothing
            Else
                pv_diag3 = curRow.Item("pv_diag3").ToString()
            End If

            If IsDBNull(curRow.Item("pv_diag4")) Then
                pv_diag4 = Nothing
            Else
                pv_diag4 = curRow.Item("pv_diag4").ToString()
            End If

            ' cpt_code is text, so a code that mixes letters and digits passes through unchanged.
            ' Only its nullness is tested.
            If IsDBNull(curRow.Item("cpt_code")) Then
                cpt_code = Nothing
            Else
                cpt_code = curRow.Item("cpt_code").ToString()
            End If

            If IsDBNull(curRow.Item("cpt_charges")) Then
                ' If cpt_charges is a plain Double, Nothing stores 0, so a null charge cannot be
                ' told apart from a zero charge afterwards. The same holds for lab_charges,
                ' total_claim and total_amtrecd.
                cpt_charges = Nothing
            Else
                ' CType from Object to Double accepts numeric types and numeric text. Text is
                ' parsed with the current culture, so a decimal comma or point is read differently
                ' by region. A Decimal column is converted to Double precision, which can differ
                ' from the stored amount in the last digits.
                cpt_charges = CType((curRow.Item("cpt_charges")), Double)
            End If

            ' The doc_ fields come from their own columns. Nothing here copies them from, or into,
            ' the ref_doc_ or ren_doc_ fields read later.
            If IsDBNull(curRow.Item("doc_fname")) Then
                doc_fname = Nothing
            Else
                doc_fname = curRow.Item("doc_fname").ToString()
            End If

            ' doc_lname and doc_fname are read apart. A doctor row with only a last name gives
            ' doc_fname Nothing.
            If IsDBNull(curRow.Item("doc_lname")) Then
                doc_lname = Nothing
            Else
                doc_lname = curRow.Item("doc_lname").ToString()
            End If

            ' doc_cred is read from its own column, separately from the patient-side credentials
            ' field above.
            If IsDBNull(curRow.Item("doc_cred")) Then
                doc_cred = Nothing
            Else
                doc_cred = curRow.Item("doc_cred").ToString()
            End If

            ' doc_ssn is kept as raw text in the same way as SSN_Number, with the same loss of
            ' leading zeros when the column is numeric.
            If IsDBNull(curRow.Item("doc_ssn")) Then
                doc_ssn = Nothing
            Else
                doc_ssn = curRow.Item("doc_ssn").ToString()
            End If

            ' doc_add1 and doc_add2 are independent, in the same way as Address1 and Address2.
            If IsDBNull(curRow.Item("doc_add1")) Then
                doc_add1 = Nothing
            Else
                doc_add1 = curRow.Item("doc_add1").ToString()
            End If

            If IsDBNull(curRow.Item("doc_add2")) Then
                doc_add2 = Nothing
            Else
                doc_add2 = curRow.Item("doc_add2").ToString()
            End If

            If IsDBNull(curRow.Item("doc_city")) Then
                doc_city = Nothing
            Else
                doc_city = curRow.Item("doc_city").ToString()
            End If

            If IsDBNull(curRow.Item("doc_state")) Then
                doc_state = Nothing
            Else
                doc_state = curRow.Item("doc_state").ToString()
            End If

            ' doc_zip follows the zip rule above. A text column keeps the code exactly as stored.
            If IsDBNull(curRow.Item("doc_zip")) Then
                doc_zip = Nothing
            Else
                doc_zip = curRow.Item("doc_zip").ToString()
            End If

            ' This method reads only the doctor's first phone column. There is no second doctor
            ' phone read alongside it.
            If IsDBNull(curRow.Item("doc_phone1")) Then
                doc_phone1 = Nothing
            Else
                doc_phone1 = curRow.Item("doc_phone1").ToString()
            End If

            ' The i_ block is its own set of name, address and phones. None of it is derived from
            ' the prins or secins fields read further down.
            If IsDBNull(curRow.Item("i_name")) Then
                i_name = Nothing
            Else
                i_name = curRow.Item("i_name").ToString()
            End If

            If IsDBNull(curRow.Item("i_address1")) Then
                i_address1 = Nothing
            Else
                i_address1 = curRow.Item("i_address1").ToString()
            End If

            ' i_address2 stays where it is when i_address1 is null. Nothing shifts it up.
            If IsDBNull(curRow.Item("i_address2")) Then
                i_address2 = Nothing
            Else
                i_address2 = curRow.Item("i_address2").ToString()
            End If

            If IsDBNull(curRow.Item("i_city")) Then
                i_city = Nothing
            Else
                i_city = curRow.Item("i_city").ToString()
            End If

            If IsDBNull(curRow.Item("i_state")) Then
                i_state = Nothing
            Else
                i_state = curRow.Item("i_state").ToString()
            End If

            ' i_zipcode is text, with no length or format check here.
            If IsDBNull(curRow.Item("i_zipcode")) Then
                i_zipcode = Nothing
            Else
                i_zipcode = curRow.Item("i_zipcode").ToString()
            End If

            ' i_phone1 and i_phone2 are independent. A null i_phone1 does not move i_phone2 into
            ' its place.
            If IsDBNull(curRow.Item("i_phone1")) Then
                i_phone1 = Nothing
            Else
                i_phone1 = curRow.Item("i_phone1").ToString()
            End If

            If IsDBNull(curRow.Item("i_phone2")) Then
                i_phone2 = Nothing
            Else
                i_phone2 = curRow.Item("i_phone2").ToString()
            End If

            ' pos_code is text, so "11" and "011" stay different strings even though they are
            ' equal as numbers.
            If IsDBNull(curRow.Item("pos_code")) Then
                pos_code = Nothing
            Else
                pos_code = curRow.Item("pos_code").ToString()
            End If

            If IsDBNull(curRow.Item("mrowcount")) Then
                ' If mrowcount is a plain Integer, assigning Nothing stores 0. A null row count
                ' then reads as zero afterwards.
                mrowcount = Nothing
            Else
                ' Convert.ToInt32 rounds a fractional value to the nearest integer, with ties
                ' going to even: 2.5 becomes 2 and 3.5 becomes 4. A value outside the Int32 range,
                ' such as 3,000,000,000, throws OverflowException, and all fields after this block
                ' are left unchanged.
                mrowcount = Convert.ToInt32(curRow.Item("mrowcount"))
            End If

            If IsDBNull(curRow.Item("lab_charges")) Then
                lab_charges = Nothing
            Else
                ' lab_charges is kept whether or not outside_lab, read near the end, holds a
                ' value. This method does not link the two.
                lab_charges = CType((curRow.Item("lab_charges")), Double)
            End If

            If IsDBNull(curRow.Item("total_claim")) Then
                total_claim = Nothing
            Else
                ' Totals are taken as stored. Nothing here recomputes total_claim from cpt_charges
                ' and lab_charges or checks that they agree.
                total_claim = CType((curRow.Item("total_claim")), Double)
            End If

            ' total_amtrecd is not compared with total_claim. An amount received that is larger
            ' than the claim total is kept as read.
            If IsDBNull(curRow.Item("total_amtrecd")) Then
                total_amtrecd = Nothing
            Else
                total_amtrecd = CType((curRow.Item("total_amtrecd")), Double)
            End If

            ' The primary insurer fields start here. Each is read on its own, so a null prinsname
            ' does not skip the address reads that follow.
            If IsDBNull(curRow.Item("prinsname")) Then
                prinsname = Nothing
            Else
                prinsname = curRow.Item("prinsname").ToString()
            End If

            ' prinsadd1 and prinsadd2 are independent, like the other address pairs.
            If IsDBNull(curRow.Item("prinsadd1")) Then
                prinsadd1 = Nothing
            Else
                prinsadd1 = curRow.Item("prinsadd1").ToString()
            End If

            If IsDBNull(curRow.Item("prinsadd2")) Then
                prinsadd2 = Nothing
            Else
                prinsadd2 = curRow.Item("prinsadd2").ToString()
            End If

            If IsDBNull(curRow.Item("prinscity")) Then
                prinscity = Nothing
            Else
                prinscity = curRow.Item("prinscity").ToString()
            End If

            If IsDBNull(curRow.Item("prinsstate")) Then
                prinsstate = Nothing
            Else
                prinsstate = curRow.Item("prinsstate").ToString()
            End If

            If IsDBNull(curRow.Item("prinsphone1")) Then
                prinsphone1 = Nothing
            Else
                prinsphone1 = curRow.Item("prinsphone1").ToString()
            End If

            ' prinszip is read last in its block, after the phone. The order matters only on
            ' failure: a failing earlier read leaves prinszip with its previous value.
            If IsDBNull(curRow.Item("prinszip")) Then
                prinszip = Nothing
            Else
                prinszip = curRow.Item("prinszip").ToString()
            End If


            ' The secondary insurer block mirrors the primary one, column for column. Null secins
            ' columns give Nothing, and no primary value is copied into them.
            If IsDBNull(curRow.Item("secinsname")) Then
                secinsname = Nothing
            Else
                secinsname = curRow.Item("secinsname").ToString()
            End If

            If IsDBNull(curRow.Item("secinsadd1")) Then
                secinsadd1 = Nothing
            Else
                secinsadd1 = curRow.Item("secinsadd1").ToString()
            End If

            If IsDBNull(curRow.Item("secinsadd2")) Then
                secinsadd2 = Nothing
            Else
                secinsadd2 = curRow.Item("secinsadd2").ToString()
            End If

            If IsDBNull(curRow.Item("secinscity")) Then
                secinscity = Nothing
            Else
                secinscity = curRow.Item("secinscity").ToString()
            End If

            If IsDBNull(curRow.Item("secinsstate")) Then
                secinsstate = Nothing
            Else
                secinsstate = curRow.Item("secinsstate").ToString()
            End If

            If IsDBNull(curRow.Item("secinsphone1")) Then
                secinsphone1 = Nothing
            Else
                secinsphone1 = curRow.Item("secinsphone1").ToString()
            End If

            If IsDBNull(curRow.Item("secinszip")) Then
                secinszip = Nothing
            Else
                secinszip = curRow.Item("secinszip").ToString()
            End If

            ' maritalstatus is read from its own column. The subscriber marital fields further
            ' down are read separately and are not filled from it.
            If IsDBNull(curRow.Item("maritalstatus")) Then
                maritalstatus = Nothing
            Else
                maritalstatus = curRow.Item("maritalstatus").ToString()
            End If

            ' ins_num, ins_num1 and ins_num2 are three distinct columns, each copied as text.
            ' Nothing here relates one to another.
            If IsDBNull(curRow.Item("ins_num")) Then
                ins_num = Nothing
            Else
                ins_num = curRow.Item("ins_num").ToString()
            End If

            ' ins_type is copied as text, with no mapping. Among the insurance fields, only
            ' pat_ins_id2 below is converted to a number.
            If IsDBNull(curRow.Item("ins_type")) Then
                ins_type = Nothing
            Else
                ins_type = curRow.Item("ins_type").ToString()
            End If

            ' ins_plan is kept as stored text, and ins_plan2 is read separately further down.
            If IsDBNull(curRow.Item("ins_plan")) Then
                ins_plan = Nothing
            Else
                ins_plan = curRow.Item("ins_plan").ToString()
            End If

            If IsDBNull(curRow.Item("ins_num1")) Then
                ins_num1 = Nothing
            Else
                ins_num1 = curRow.Item("ins_num1").ToString()
            End If

            ' policy_num is kept as text, so letters, dashes and leading zeros in a text column
            ' survive.
            If IsDBNull(curRow.Item("policy_num")) Then
                policy_num = Nothing
            Else
                policy_num = curRow.Item("policy_num").ToString()
            End If

            If IsDBNull(curRow.Item("pat_ins_id2")) Then
                pat_ins_id2 = Nothing
            Else
                ' ins_id2 is kept as text, but pat_ins_id2 goes through Convert.ToInt32. A
                ' non-numeric text value here throws FormatException and ends the method, with the
                ' same rounding and overflow rules as mrowcount.
                pat_ins_id2 = Convert.ToInt32(curRow.Item("pat_ins_id2"))
            End If

            ' The second plan, number and policy are read after pat_ins_id2. If that conversion
            ' fails, these three fields keep their earlier values.
            If IsDBNull(curRow.Item("ins_plan2")) Then
                ins_plan2 = Nothing
            Else
                ins_plan2 = curRow.Item("ins_plan2").ToString()
            End If

            If IsDBNull(curRow.Item("ins_num2")) Then
                ins_num2 = Nothing
            Else
                ins_num2 = curRow.Item("ins_num2").ToString()
            End If

            If IsDBNull(curRow.Item("policy_num2")) Then
                policy_num2 = Nothing
            Else
                policy_num2 = curRow.Item("policy_num2").ToString()
            End If

            ' The fields ending in 1 and those ending in 2 are filled independently. When they are
            ' null, nothing here copies the patient's own name, address or birth date into them.
            If IsDBNull(curRow.Item("relation1")) Then
                ' relation1 is the first of the fourteen subscriber-1 reads. Its text is kept as
                ' stored, with no check against a code list.
                relation1 = Nothing
            Else
                relation1 = curRow.Item("relation1").ToString()
            End If

            ' The subscriber name parts are read one by one with no trimming, the same as the
            ' patient name parts.
            If IsDBNull(curRow.Item("sub_fname1")) Then
                sub_fname1 = Nothing
            Else
                sub_fname1 = curRow.Item("sub_fname1").ToString()
            End If

            If IsDBNull(curRow.Item("sub_mname1")) Then
                sub_mname1 = Nothing
            Else
                sub_mname1 = curRow.Item("sub_mname1").ToString()
            End If

            If IsDBNull(curRow.Item("sub_lname1")) Then
                sub_lname1 = Nothing
            Else
                sub_lname1 = curRow.Item("sub_lname1").ToString()
            End If

            ' sub1_add1 follows a different naming pattern from sub_city1. Each string must still
            ' match its column name exactly, apart from case, or the lookup throws.
            If IsDBNull(curRow.Item("sub1_add1")) Then
                sub1_add1 = Nothing
            Else
                sub1_add1 = curRow.Item("sub1_add1").ToString()
            End If

            If IsDBNull(curRow.Item("sub1_add2")) Then
                sub1_add2 = Nothing
            Else
                sub1_add2 = curRow.Item("sub1_add2").ToString()
            End If

            If IsDBNull(curRow.Item("sub_city1")) Then
                sub_city1 = Nothing
            Else
                sub_city1 = curRow.Item("sub_city1").ToString()
            End If

            If IsDBNull(curRow.Item("sub_state1")) Then
                sub_state1 = Nothing
            Else
                sub_state1 = curRow.Item("sub_state1").ToString()
            End If

            ' sub_zip1 follows the zip rule, so any leading zeros survive only if the column is
            ' text.
            If IsDBNull(curRow.Item("sub_zip1")) Then
                sub_zip1 = Nothing
            Else
                sub_zip1 = curRow.Item("sub_zip1").ToString()
            End If

            If IsDBNull(curRow.Item("sub_phone1")) Then
                sub_phone1 = Nothing
            Else
                sub_phone1 = curRow.Item("sub_phone1").ToString()
            End If

            ' sub_ssn1 is raw text, like SSN_Number and doc_ssn.
            If IsDBNull(curRow.Item("sub_ssn1")) Then
                sub_ssn1 = Nothing
            Else
                sub_ssn1 = curRow.Item("sub_ssn1").ToString()
            End If

            If IsDBNull(curRow.Item("sub_dob1")) Then
                sub_dob1 = Nothing
            Else
                ' sub_dob1 is converted like birth_date. A date-only column value arrives with a
                ' midnight time part.
                sub_dob1 = Convert.ToDateTime(curRow.Item("sub_dob1"))
            End If

            If IsDBNull(curRow.Item("sub_sex1")) Then
                sub_sex1 = Nothing
            Else
                ' sub_sex1 is raw text, not mapped to a code, in the same way as sex.
                sub_sex1 = curRow.Item("sub_sex1").ToString()
            End If

            ' sub_marital1 is independent of maritalstatus, so the two can differ for the same
            ' row.
            If IsDBNull(curRow.Item("sub_marital1")) Then
                sub_marital1 = Nothing
            Else
                sub_marital1 = curRow.Item("sub_marital1").ToString()
            End If

            ' patient_id is read as text, not converted the way pat_ins_id2 is. A non-numeric
            ' patient id therefore causes no FormatException here.
            If IsDBNull(curRow.Item("patient_id")) Then
                patient_id = Nothing
            Else
                patient_id = curRow.Item("patient_id").ToString()
            End If
            ' The subscriber-2 block mirrors subscriber 1 field for field, with fourteen reads
            ' each, and neither block fills the other.
            If IsDBNull(curRow.Item("relation2")) Then
                relation2 = Nothing
            Else
                relation2 = curRow.Item("relation2").ToString()
            End If

            If IsDBNull(curRow.Item("sub_fname2")) Then
                sub_fname2 = Nothing
            Else
                sub_fname2 = curRow.Item("sub_fname2").ToString()
            End If

            If IsDBNull(curRow.Item("sub_mname2")) Then
                sub_mname2 = Nothing
            Else
                sub_mname2 = curRow.Item("sub_mname2").ToString()
            End If

            ' sub_lname2 can be set while sub_fname2 is Nothing. No completeness rule ties the
            ' name parts together.
            If IsDBNull(curRow.Item("sub_lname2")) Then
                sub_lname2 = Nothing
            Else
                sub_lname2 = curRow.Item("sub_lname2").ToString()
            End If

            If IsDBNull(curRow.Item("sub2_add1")) Then
                sub2_add1 = Nothing
            Else
                sub2_add1 = curRow.Item("sub2_add1").ToString()
            End If

            If IsDBNull(curRow.Item("sub2_add2")) Then
                sub2_add2 = Nothing
            Else
                sub2_add2 = curRow.Item("sub2_add2").ToString()
            End If

            If IsDBNull(curRow.Item("sub_city2")) Then
                sub_city2 = Nothing
            Else
                sub_city2 = curRow.Item("sub_city2").ToString()
            End If

            If IsDBNull(curRow.Item("sub_state2")) Then
                sub_state2 = Nothing
            Else
                sub_state2 = curRow.Item("sub_state2").ToString()
            End If

            ' sub_zip2 follows the same zip rule as sub_zip1.
            If IsDBNull(curRow.Item("sub_zip2")) Then
                sub_zip2 = Nothing
            Else
                sub_zip2 = curRow.Item("sub_zip2").ToString()
            End If

            If IsDBNull(curRow.Item("sub_phone2")) Then
                sub_phone2 = Nothing
            Else
                sub_phone2 = curRow.Item("sub_phone2").ToString()
            End If

            ' sub_ssn2 stays raw text, with no format or length check.
            If IsDBNull(curRow.Item("sub_ssn2")) Then
                sub_ssn2 = Nothing
            Else
                sub_ssn2 = curRow.Item("sub_ssn2").ToString()
            End If

            ' If sub_dob2 is null while the other subscriber-2 fields are set, only the date
            ' becomes Nothing. The block has no all-or-nothing rule.
            If IsDBNull(curRow.Item("sub_dob2")) Then
                sub_dob2 = Nothing
            Else
                sub_dob2 = Convert.ToDateTime(curRow.Item("sub_dob2"))
            End If

            If IsDBNull(curRow.Item("sub_sex2")) Then
                sub_sex2 = Nothing
            Else
                sub_sex2 = curRow.Item("sub_sex2").ToString()
            End If

            ' sub_marital2 is the last subscriber-2 read. A failure before it leaves it holding
            ' its previous value.
            If IsDBNull(curRow.Item("sub_marital2")) Then
                sub_marital2 = Nothing
            Else
                sub_marital2 = curRow.Item("sub_marital2").ToString()
            End If

            ' The referring doctor's name parts are read last name first. The order does not
            ' change the stored values, since each goes to its own field.
            If IsDBNull(curRow.Item("ref_doc_lname")) Then
                ref_doc_lname = Nothing
            Else
                ref_doc_lname = curRow.Item("ref_doc_lname").ToString()
            End If

            ' ref_doc_fname is independent of ref_doc_lname, so a null in one does not affect the
            ' other.
            If IsDBNull(curRow.Item("ref_doc_fname")) Then
                ref_doc_fname = Nothing
            Else
                ref_doc_fname = curRow.Item("ref_doc_fname").ToString()
            End If

            If IsDBNull(curRow.Item("ref_doc_mname")) Then
                ref_doc_mname = Nothing
            Else
                ref_doc_mname = curRow.Item("ref_doc_mname").ToString()
            End If

            ' ref_doc_Upin is text. REF_PHY_NPI is read separately near the end, and nothing here
            ' picks one over the other.
            If IsDBNull(curRow.Item("ref_doc_Upin")) Then
                ref_doc_Upin = Nothing
            Else
                ref_doc_Upin = curRow.Item("ref_doc_Upin").ToString()
            End If

            ' The ren_doc_ fields are separate from the doc_ fields above and from RENDERING_UPIN
            ' below. No field is filled from another when it is null.
            If IsDBNull(curRow.Item("ren_doc_lname")) Then
                ren_doc_lname = Nothing
            Else
                ren_doc_lname = curRow.Item("ren_doc_lname").ToString()
            End If

            If IsDBNull(curRow.Item("ren_doc_fname")) Then
                ren_doc_fname = Nothing
            Else
                ren_doc_fname = curRow.Item("ren_doc_fname").ToString()
            End If

            If IsDBNull(curRow.Item("ren_doc_mname")) Then
                ren_doc_mname = Nothing
            Else
                ren_doc_mname = curRow.Item("ren_doc_mname").ToString()
            End If

            ' ren_doc_pnum is text, so leading zeros in a text column are kept.
            If IsDBNull(curRow.Item("ren_doc_pnum")) Then
                ren_doc_pnum = Nothing
            Else
                ren_doc_pnum = curRow.Item("ren_doc_pnum").ToString()
            End If

            ' ren_splty is copied as stored, with no specialty code check. BILLING_SPECIALTY is
            ' read on its own further down.
            If IsDBNull(curRow.Item("ren_splty")) Then
                ren_splty = Nothing
            Else
                ren_splty = curRow.Item("ren_splty").ToString()
            End If

            If IsDBNull(curRow.Item("from_Date")) Then
                from_Date = Nothing
            Else
                ' from_Date and to_Date are stored as read. Nothing checks that to_Date falls on
                ' or after from_Date, and a null in one is not filled from the other.
                from_Date = Convert.ToDateTime(curRow.Item("from_Date"))
            End If

            ' to_Date is converted with the same rules as from_Date and keeps any time part the
            ' column holds.
            If IsDBNull(curRow.Item("to_Date")) Then
                to_Date = Nothing
            Else
                to_Date = Convert.ToDateTime(curRow.Item("to_Date"))
            End If


            If IsDBNull(curRow.Item("units")) Then
                units = Nothing
            Else
                ' The same rounding applies to units: a stored 1.5 becomes 2, 0.5 becomes 0 and
                ' 2.5 becomes 2. Fractional unit counts therefore do not survive this read.
                units = Convert.ToInt32(curRow.Item("units"))
            End If

            ' emergency is text, not Boolean. Values such as "Y", "1" and "True" stay distinct and
            ' are not normalized here.
            If IsDBNull(curRow.Item("emergency")) Then
                emergency = Nothing
            Else
                emergency = curRow.Item("emergency").ToString()
            End If

            ' auto_acc_state is read whatever the related_cause values are. Nothing here ties the
            ' two together.
            If IsDBNull(curRow.Item("auto_acc_state")) Then
                auto_acc_state = Nothing
            Else
                auto_acc_state = curRow.Item("auto_acc_state").ToString()
            End If

            ' Illness_date is independent of same_illness_date and of the disability dates. No
            ' relation among them is checked.
            If IsDBNull(curRow.Item("Illness_date")) Then
                Illness_date = Nothing
            Else
                Illness_date = Convert.ToDateTime(curRow.Item("Illness_date"))
            End If


            ' release_of_info_date is converted to a date while release_of_info stays text. The
            ' two are read apart and are not checked against each other.
            If IsDBNull(curRow.Item("release_of_info_date")) Then
                release_of_info_date = Nothing
            Else
                release_of_info_date = Convert.ToDateTime(curRow.Item("release_of_info_date"))
            End If

            ' related_cause1 to related_cause3 are independent, so a null in an earlier one does
            ' not shift the later ones.
            If IsDBNull(curRow.Item("related_cause1")) Then
                related_cause1 = Nothing
            Else
                related_cause1 = curRow.Item("related_cause1").ToString()
            End If

            If IsDBNull(curRow.Item("related_cause2")) Then
                related_cause2 = Nothing
            Else
                related_cause2 = curRow.Item("related_cause2").ToString()
            End If

            If IsDBNull(curRow.Item("related_cause3")) Then
                related_cause3 = Nothing
            Else
                related_cause3 = curRow.Item("related_cause3").ToString()
            End If


            ' release_of_pay, accept_assign and release_of_info are kept as raw text rather than
            ' turned into Boolean values.
            If IsDBNull(curRow.Item("release_of_pay")) Then
                release_of_pay = Nothing
            Else
                release_of_pay = curRow.Item("release_of_pay").ToString()
            End If

            If IsDBNull(curRow.Item("accept_assign")) Then
                accept_assign = Nothing
            Else
                accept_assign = curRow.Item("accept_assign").ToString()
            End If

            If IsDBNull(curRow.Item("release_of_info")) Then
                release_of_info = Nothing
            Else
                release_of_info = curRow.Item("release_of_info").ToString()
            End If
            ' Prior_Auth_Number is text and may be Nothing. Nothing here requires it to be set.
            If IsDBNull(curRow.Item("Prior_Auth_Number")) Then
                Prior_Auth_Number = Nothing
            Else
                Prior_Auth_Number = curRow.Item("Prior_Auth_Number").ToString()
            End If

            ' BATCH_ID, SOURCE_ID and CARRIER_ID are kept as text. A numeric column drops leading
            ' zeros, and a text column keeps them.
            If IsDBNull(curRow.Item("BATCH_ID")) Then
                BATCH_ID = Nothing
            Else
                BATCH_ID = curRow.Item("BATCH_ID").ToString()
            End If

            If IsDBNull(curRow.Item("SOURCE_ID")) Then
                SOURCE_ID = Nothing
            Else
                SOURCE_ID = curRow.Item("SOURCE_ID").ToString()
            End If

            If IsDBNull(curRow.Item("CARRIER_ID")) Then
                CARRIER_ID = Nothing
            Else
                CARRIER_ID = curRow.Item("CARRIER_ID").ToString()
            End If

            ' FILE_CREATION_DATE keeps any time part the column holds, separately from
            ' FILE_CREATION_TIME.
            If IsDBNull(curRow.Item("FILE_CREATION_DATE")) Then
                FILE_CREATION_DATE = Nothing
            Else
                FILE_CREATION_DATE = Convert.ToDateTime(curRow.Item("FILE_CREATION_DATE"))
            End If

            If IsDBNull(curRow.Item("FILE_CREATION_TIME")) Then
                FILE_CREATION_TIME = Nothing
            Else
                ' The time is kept as text while FILE_CREATION_DATE is converted to DateTime. The
                ' ToString output depends on the column's type; for a DateTime value it follows
                ' the current culture's format.
                FILE_CREATION_TIME = curRow.Item("FILE_CREATION_TIME").ToString()
            End If

            ' INTERCHANGE_NUMBER is stored as read, with no padding to a fixed width and no
            ' increment here. If the column is numeric and holds 42, the field becomes "42", not a
            ' zero-padded form.
            If IsDBNull(curRow.Item("INTERCHANGE_NUMBER")) Then
                INTERCHANGE_NUMBER = Nothing
            Else
                INTERCHANGE_NUMBER = curRow.Item("INTERCHANGE_NUMBER").ToString()
            End If

            ' TEST_INDICATOR is copied as stored, and no default is substituted when the column is
            ' null.
            If IsDBNull(curRow.Item("TEST_INDICATOR")) Then
                TEST_INDICATOR = Nothing
            Else
                TEST_INDICATOR = curRow.Item("TEST_INDICATOR").ToString()
            End If

            ' TRANSACTION_SET_NUMBER and SUBMISSION_NUMBER follow the same as-read text rule as
            ' INTERCHANGE_NUMBER.
            If IsDBNull(curRow.Item("TRANSACTION_SET_NUMBER")) Then
                TRANSACTION_SET_NUMBER = Nothing
            Else
                TRANSACTION_SET_NUMBER = curRow.Item("TRANSACTION_SET_NUMBER").ToString()
            End If

            If IsDBNull(curRow.Item("SUBMISSION_NUMBER")) Then
                SUBMISSION_NUMBER = Nothing
            Else
                SUBMISSION_NUMBER = curRow.Item("SUBMISSION_NUMBER").ToString()
            End If

            ' The SUBMITTER_ block is its own name and address set. None of it is taken from the
            ' BILLING_ or PAY2PROVIDER_ fields.
            If IsDBNull(curRow.Item("SUBMITTER_NAME")) Then
                SUBMITTER_NAME = Nothing
            Else
                SUBMITTER_NAME = curRow.Item("SUBMITTER_NAME").ToString()
            End If

            ' SUBMITTER_ADDRESS1 and SUBMITTER_ADDRESS2 are independent, with no shifting when the
            ' first is null.
            If IsDBNull(curRow.Item("SUBMITTER_ADDRESS1")) Then
                SUBMITTER_ADDRESS1 = Nothing
            Else
                SUBMITTER_ADDRESS1 = curRow.Item("SUBMITTER_ADDRESS1").ToString()
            End If

            If IsDBNull(curRow.Item("SUBMITTER_ADDRESS2")) Then
                SUBMITTER_ADDRESS2 = Nothing
            Else
                SUBMITTER_ADDRESS2 = curRow.Item("SUBMITTER_ADDRESS2").ToString()
            End If

            If IsDBNull(curRow.Item("SUBMITTER_CITY")) Then
                SUBMITTER_CITY = Nothing
            Else
                SUBMITTER_CITY = curRow.Item("SUBMITTER_CITY").ToString()
            End If

            If IsDBNull(curRow.Item("SUBMITTER_STATE")) Then
                SUBMITTER_STATE = Nothing
            Else
                SUBMITTER_STATE = curRow.Item("SUBMITTER_STATE").ToString()
            End If

            If IsDBNull(curRow.Item("SUBMITTER_ZIP_CODE")) Then
                SUBMITTER_ZIP_CODE = Nothing
            Else
                SUBMITTER_ZIP_CODE = curRow.Item("SUBMITTER_ZIP_CODE").ToString()
            End If

            ' SUBMITTER_PHONE keeps its stored punctuation, like the other phone fields.
            If IsDBNull(curRow.Item("SUBMITTER_PHONE")) Then
                SUBMITTER_PHONE = Nothing
            Else
                SUBMITTER_PHONE = curRow.Item("SUBMITTER_PHONE").ToString()
            End If

            ' Only the receiver's name is read. This method reads no receiver address columns.
            If IsDBNull(curRow.Item("RECEIVER_NAME")) Then
                RECEIVER_NAME = Nothing
            Else
                RECEIVER_NAME = curRow.Item("RECEIVER_NAME").ToString()
            End If

            ' BILLING_PROVIDER_NUM and BILL_PROVIDER_NPI are separate columns read at different
            ' points, and nothing here chooses between them.
            If IsDBNull(curRow.Item("BILLING_PROVIDER_NUM")) Then
                BILLING_PROVIDER_NUM = Nothing
            Else
                BILLING_PROVIDER_NUM = curRow.Item("BILLING_PROVIDER_NUM").ToString()
            End If

            ' BILLING_TAXID_TYPE and BILLING_TAXID are read separately. A type without an id, or
            ' an id without a type, is kept as it is.
            If IsDBNull(curRow.Item("BILLING_TAXID_TYPE")) Then
                BILLING_TAXID_TYPE = Nothing
            Else
                BILLING_TAXID_TYPE = curRow.Item("BILLING_TAXID_TYPE").ToString()
            End If

            If IsDBNull(curRow.Item("BILLING_TAXID")) Then
                BILLING_TAXID = Nothing
            Else
                ' BILLING_TAXID stays text, so dashes in a text column remain.
                BILLING_TAXID = curRow.Item("BILLING_TAXID").ToString()
            End If

            If IsDBNull(curRow.Item("BILLING_NAME")) Then
                BILLING_NAME = Nothing
            Else
                BILLING_NAME = curRow.Item("BILLING_NAME").ToString()
            End If

            ' BILLING_ADDRESS1 and BILLING_ADDRESS2 are independent, like the other address pairs.
            If IsDBNull(curRow.Item("BILLING_ADDRESS1")) Then
                BILLING_ADDRESS1 = Nothing
            Else
                BILLING_ADDRESS1 = curRow.Item("BILLING_ADDRESS1").ToString()
            End If

            If IsDBNull(curRow.Item("BILLING_ADDRESS2")) Then
                BILLING_ADDRESS2 = Nothing
            Else
                BILLING_ADDRESS2 = curRow.Item("BILLING_ADDRESS2").ToString()
            End If

            If IsDBNull(curRow.Item("BILLING_CITY")) Then
                BILLING_CITY = Nothing
            Else
                BILLING_CITY = curRow.Item("BILLING_CITY").ToString()
            End If

            If IsDBNull(curRow.Item("BILLING_STATE")) Then
                BILLING_STATE = Nothing
            Else
                BILLING_STATE = curRow.Item("BILLING_STATE").ToString()
            End If

            ' BILLING_ZIP_CODE follows the zip rule: leading zeros survive only in a text column.
            If IsDBNull(curRow.Item("BILLING_ZIP_CODE")) Then
                BILLING_ZIP_CODE = Nothing
            Else
                BILLING_ZIP_CODE = curRow.Item("BILLING_ZIP_CODE").ToString()
            End If

            ' BILLING_SPECIALTY is text and is read apart from ren_splty.
            If IsDBNull(curRow.Item("BILLING_SPECIALTY")) Then
                BILLING_SPECIALTY = Nothing
            Else
                BILLING_SPECIALTY = curRow.Item("BILLING_SPECIALTY").ToString()
            End If

            ' BILLING_PHONE keeps its stored format, with no digit extraction.
            If IsDBNull(curRow.Item("BILLING_PHONE")) Then
                BILLING_PHONE = Nothing
            Else
                BILLING_PHONE = curRow.Item("BILLING_PHONE").ToString()
            End If

            ' FORMAT_TYPE and TAG_TYPE are copied as text. This method does not branch on either
            ' of them.
            If IsDBNull(curRow.Item("FORMAT_TYPE")) Then
                FORMAT_TYPE = Nothing
            Else
                FORMAT_TYPE = curRow.Item("FORMAT_TYPE").ToString()
            End If

            If IsDBNull(curRow.Item("TAG_TYPE")) Then
                TAG_TYPE = Nothing
            Else
                TAG_TYPE = curRow.Item("TAG_TYPE").ToString()
            End If

            ' EDI_STAT and STATUS are two distinct columns, and neither is derived from the other
            ' here.
            If IsDBNull(curRow.Item("EDI_STAT")) Then
                EDI_STAT = Nothing
            Else
                EDI_STAT = curRow.Item("EDI_STAT").ToString()
            End If

            If IsDBNull(curRow.Item("STATUS")) Then
                STATUS = Nothing
            Else
                STATUS = curRow.Item("STATUS").ToString()
            End If

            ' The PAY2PROVIDER_ fields are read independently of the BILLING_ fields. A null
            ' pay-to field stays Nothing rather than taking the billing value.
            If IsDBNull(curRow.Item("PAY2PROVIDER_NAME")) Then
                PAY2PROVIDER_NAME = Nothing
            Else
                PAY2PROVIDER_NAME = curRow.Item("PAY2PROVIDER_NAME").ToString()
            End If

            If IsDBNull(curRow.Item("PAY2PROVIDER_ADDRESS1")) Then
                PAY2PROVIDER_ADDRESS1 = Nothing
            Else
                PAY2PROVIDER_ADDRESS1 = curRow.Item("PAY2PROVIDER_ADDRESS1").ToString()
            End If

            If IsDBNull(curRow.Item("PAY2PROVIDER_ADDRESS2")) Then
                PAY2PROVIDER_ADDRESS2 = Nothing
            Else
                PAY2PROVIDER_ADDRESS2 = curRow.Item("PAY2PROVIDER_ADDRESS2").ToString()
            End If

            ' PAY2PROVIDER_NUM is read between the address lines and the city, but the order
            ' affects only which fields keep old values after a failure.
            If IsDBNull(curRow.Item("PAY2PROVIDER_NUM")) Then
                PAY2PROVIDER_NUM = Nothing
            Else
                PAY2PROVIDER_NUM = curRow.Item("PAY2PROVIDER_NUM").ToString()
            End If

            If IsDBNull(curRow.Item("PAY2PROVIDER_CITY")) Then
                PAY2PROVIDER_CITY = Nothing
            Else
                PAY2PROVIDER_CITY = curRow.Item("PAY2PROVIDER_CITY").ToString()
            End If

            If IsDBNull(curRow.Item("PAY2PROVIDER_STATE")) Then
                PAY2PROVIDER_STATE = Nothing
            Else
                PAY2PROVIDER_STATE = curRow.Item("PAY2PROVIDER_STATE").ToString()
            End If

            ' PAY2PROVIDER_ZIP_CODE follows the same zip rule as the billing and submitter zips.
            If IsDBNull(curRow.Item("PAY2PROVIDER_ZIP_CODE")) Then
                PAY2PROVIDER_ZIP_CODE = Nothing
            Else
                PAY2PROVIDER_ZIP_CODE = curRow.Item("PAY2PROVIDER_ZIP_CODE").ToString()
            End If

            ' PAY2PROVIDER_TAXID_TYPE and PAY2PROVIDER_TAXID are read apart, like the billing
            ' pair.
            If IsDBNull(curRow.Item("PAY2PROVIDER_TAXID_TYPE")) Then
                PAY2PROVIDER_TAXID_TYPE = Nothing
            Else
                PAY2PROVIDER_TAXID_TYPE = curRow.Item("PAY2PROVIDER_TAXID_TYPE").ToString()
            End If

            If IsDBNull(curRow.Item("PAY2PROVIDER_TAXID")) Then
                PAY2PROVIDER_TAXID = Nothing
            Else
                PAY2PROVIDER_TAXID = curRow.Item("PAY2PROVIDER_TAXID").ToString()
            End If

            ' RENDERING_UPIN comes from its own column, separate from ren_doc_pnum and
            ' REN_PHY_NPI.
            If IsDBNull(curRow.Item("RENDERING_UPIN")) Then
                RENDERING_UPIN = Nothing
            Else
                RENDERING_UPIN = curRow.Item("RENDERING_UPIN").ToString()
            End If

            If IsDBNull(curRow.Item("PRACTICE_TYPEID")) Then
                PRACTICE_TYPEID = Nothing
            Else
                ' PRACTICE_TYPEID is read as Int32 with the same rounding and overflow rules as
                ' mrowcount. If the field is a plain Integer, a null leaves it at 0.
                PRACTICE_TYPEID = Convert.ToInt32(curRow.Item("PRACTICE_TYPEID"))
            End If

            ' facility_Id is read as text, not converted to a number, so a non-numeric id does not
            ' throw here.
            If IsDBNull(curRow.Item("facility_Id")) Then
                facility_Id = Nothing
            Else
                facility_Id = curRow.Item("facility_Id").ToString()
            End If

            ' facility_Name is independent of facility_Id. A name can be present with a null id,
            ' or the reverse.
            If IsDBNull(curRow.Item("facility_Name")) Then
                facility_Name = Nothing
            Else
                facility_Name = curRow.Item("facility_Name").ToString()
            End If

            If IsDBNull(curRow.Item("facility_Address1")) Then
                facility_Address1 = Nothing
            Else
                facility_Address1 = curRow.Item("facility_Address1").ToString()
            End If

            If IsDBNull(curRow.Item("facility_Address2")) Then
                facility_Address2 = Nothing
            Else
                facility_Address2 = curRow.Item("facility_Address2").ToString()
            End If

            If IsDBNull(curRow.Item("facility_City")) Then
                facility_City = Nothing
            Else
                facility_City = curRow.Item("facility_City").ToString()
            End If

            ' facility_state_id is text, unlike the ids converted to Int32 in this method. Any
            ' value the column holds passes through.
            If IsDBNull(curRow.Item("facility_state_id")) Then
                facility_state_id = Nothing
            Else
                facility_state_id = curRow.Item("facility_state_id").ToString()
            End If

            ' facility_Zip follows the zip rule like the other address blocks.
            If IsDBNull(curRow.Item("facility_Zip")) Then
                facility_Zip = Nothing
            Else
                facility_Zip = curRow.Item("facility_Zip").ToString()
            End If

            ' facility_Number is separate from SRV_FACILITY_NPI, which is read near the end.
            If IsDBNull(curRow.Item("facility_Number")) Then
                facility_Number = Nothing
            Else
                facility_Number = curRow.Item("facility_Number").ToString()
            End If

            ' Modifiers follow the same rule: each position is independent, and a null in one
            ' leaves that field Nothing without moving the others.
            If IsDBNull(curRow.Item("modifier1")) Then
                modifier1 = Nothing
            Else
                modifier1 = curRow.Item("modifier1").ToString()
            End If

            If IsDBNull(curRow.Item("modifier2")) Then
                modifier2 = Nothing
            Else
                modifier2 = curRow.Item("modifier2").ToString()
            End If

            If IsDBNull(curRow.Item("modifier3")) Then
                modifier3 = Nothing
            Else
                modifier3 = curRow.Item("modifier3").ToString()
            End If

            If IsDBNull(curRow.Item("modifier4")) Then
                modifier4 = Nothing
            Else
                modifier4 = curRow.Item("modifier4").ToString()
            End If

            ' bill_notes is copied in full. Nothing here limits its length or removes line breaks.
            If IsDBNull(curRow.Item("bill_notes")) Then
                bill_notes = Nothing
            Else
                bill_notes = curRow.Item("bill_notes").ToString()
            End If

            If IsDBNull(curRow.Item("from_disability_date")) Then
                from_disability_date = Nothing
            Else
                ' The disability dates follow the same rule: no ordering check, and a null in one
                ' is not filled from the other.
                from_disability_date = Convert.ToDateTime(curRow.Item("from_disability_date"))
            End If

            ' to_disability_date is converted with the same culture rules as the other dates.
            If IsDBNull(curRow.Item("to_disability_date")) Then
                to_disability_date = Nothing
            Else
                to_disability_date = Convert.ToDateTime(curRow.Item("to_disability_date"))
            End If

            ' same_illness_date has no link to Illness_date in this method.
            If IsDBNull(curRow.Item("same_illness_date")) Then
                same_illness_date = Nothing
            Else
                same_illness_date = Convert.ToDateTime(curRow.Item("same_illness_date"))
            End If

            ' outside_lab is text, not Boolean, so its stored form, such as "Y" or "1", is kept.
            If IsDBNull(curRow.Item("outside_lab")) Then
                outside_lab = Nothing
            Else
                outside_lab = curRow.Item("outside_lab").ToString()
            End If

            ' edi_userid is copied as stored text.
            If IsDBNull(curRow.Item("edi_userid")) Then
                edi_userid = Nothing
            Else
                edi_userid = curRow.Item("edi_userid").ToString()
            End If

            ' The NPI columns are kept as text, with no length or format check here.
            If IsDBNull(curRow.Item("REF_PHY_NPI")) Then
                REF_PHY_NPI = Nothing
            Else
                REF_PHY_NPI = curRow.Item("REF_PHY_NPI").ToString()
            End If

            ' BILL_PROVIDER_NPI is read apart from BILLING_PROVIDER_NUM, and both may be set at
            ' once.
            If IsDBNull(curRow.Item("BILL_PROVIDER_NPI")) Then
                BILL_PROVIDER_NPI = Nothing
            Else
                BILL_PROVIDER_NPI = curRow.Item("BILL_PROVIDER_NPI").ToString()
            End If

            If IsDBNull(curRow.Item("REN_PHY_NPI")) Then
                REN_PHY_NPI = Nothing
            Else
                REN_PHY_NPI = curRow.Item("REN_PHY_NPI").ToString()
            End If

            ' The referring, billing, rendering and service-facility NPIs are four independent
            ' reads. A null in one leaves only that field Nothing.
            If IsDBNull(curRow.Item("SRV_FACILITY_NPI")) Then
                SRV_FACILITY_NPI = Nothing
            Else
                SRV_FACILITY_NPI = curRow.Item("SRV_FACILITY_NPI").ToString()
            End If

            If IsDBNull(curRow.Item("outside_lab")) Then
                outside_lab = Nothing
            Else
                outside_lab = curRow.Item("outside_lab").ToString()
            End If
        Catch ex As Exception
            ' Only ex.Message is written, not the stack trace. For a missing column, DataRow
            ' raises ArgumentException, whose message names the column. A failed conversion's
            ' message does not say which column was being read.
            Utility.Logging("Exception: Std837X098 -> AssingDbValues:" + ex.Message)
            ' Throw with no operand rethrows the caught exception with its original stack trace,
            ' so the caller sees the same exception type and failure point. Fields assigned before
            ' the failure keep the new values and those after it keep their old ones. The object
            ' then holds a mix of this row and whatever it held before the call.
            Throw
        End Try
    End Sub
End Class
