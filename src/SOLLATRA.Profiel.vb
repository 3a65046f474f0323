' Loads the registration profile held in the shared profielobject into the working arrays that
' SOLLATRA keeps for the current document registration, and reports whether the load succeeded.
' The option and parameter slots are reset first. For a non-negative profile code, three profile
' options are copied, the per-field input and result columns are cleared, and every field row of
' the profile is walked. A row whose field number lies inside the input array fills that column
' with mode, default value and numeric settings, with some field numbers taking element 4 of nu or
' today's date instead of the stored default. A row with a negative field number becomes a new
' column of lopend_docreg_kenmerken_array. Under Option Compare Text, string comparisons in this
' file ignore case.
Option Compare Text

Partial Public Class SOLLATRA
    ''' <summary>
    ''' The profile data comes only from profielobject, and only the sign of profielcode is checked.
    ''' The result is False after any exception, or for a negative code when leegtoegestaan is 1,
    ''' and True otherwise. With no As clause, the function is typed Object and returns the Boolean
    ''' boxed in it.
    ''' </summary>
    Function initdocregprofiel(profielcode As Integer, Optional leegtoegestaan As Integer = 0)
        Dim j As Integer = 0
        Dim k As Integer = 0
        ' Starts True, so both a finished load and a negative code with leegtoegestaan other than
        ' 1 report success.
        Dim welgeladen As Boolean = True
        ' Declared as String, so the UBound values put into it are held as text and converted back
        ' to numbers when used as an index or compared with 0.
        Dim kenmerkkolom As String = ""
        ' Never changed in this function, so the date for field 11 is always computed as zero days
        ' from today.
        Dim regfieldrowhulp As Integer = 0


        ' These resets run before the Try, so a negative code or a failure still leaves priority,
        ' options and params cleared, while the field arrays are left as they were.
        regprofiel_id_priority = 0

        lopend_docreg_profielregopties(1) = 0
        lopend_docreg_profielregopties(2) = 0
        lopend_docreg_profielregopties(3) = 0

        lopend_docreg_profielregparams(1) = ""
        lopend_docreg_profielregparams(2) = ""
        lopend_docreg_profielregparams(3) = ""
        lopend_docreg_profielregparams(4) = ""
        lopend_docreg_profielregparams(5) = ""
        lopend_docreg_profielregparams(6) = ""


        Try

            ' Only this sign test uses profielcode; the profile that gets loaded is whatever
            ' profielobject holds at the time of the call. If profielobject is Nothing, the
            ' resulting exception is caught below and the function returns False.
            If profielcode >= 0 Then

                ' Every loaded profile is marked with type 8, whatever its contents.
                lopend_docreg_profieltype = 8
                regprofiel_id_priority = 0
                lopend_docreg_profielregopties(1) = profielobject.ws_profile_option01
                lopend_docreg_profielregopties(2) = profielobject.ws_profile_option02
                lopend_docreg_profielregopties(3) = profielobject.ws_profile_option03

                ' Nothing later in this function writes these parameters, so after a load they all
                ' stay empty.
                lopend_docreg_profielregparams(1) = ""
                lopend_docreg_profielregparams(2) = ""
                lopend_docreg_profielregparams(3) = ""
                lopend_docreg_profielregparams(4) = ""
                lopend_docreg_profielregparams(5) = ""
                lopend_docreg_profielregparams(6) = ""


                ' Clears every column from 0 up to the input array's upper bound, column 0
                ' included. The result array is indexed with the same bound, so it needs at least
                ' as many columns. Columns that no field row fills afterwards keep these cleared
                ' values.
                For j = 0 To UBound(lopend_docreg_inputarray, 2)
                    lopend_docreg_inputarray(1, j) = ""
                    lopend_docreg_inputarray(2, j) = 0
                    lopend_docreg_inputarray(3, j) = ""
                    lopend_docreg_inputarray(4, j) = 0
                    lopend_docreg_inputarray(5, j) = 0
                    lopend_docreg_inputarray(6, j) = 0
                    lopend_docreg_inputarray(7, j) = 0
                    lopend_docreg_inputarray(8, j) = 0
                    lopend_docreg_inputarray(9, j) = ""
                    lopend_docreg_inputarray(10, j) = 0
                    lopend_docreg_inputarray(11, j) = 0
                    lopend_docreg_inputarray(12, j) = 0
                    lopend_docreg_inputarray(13, j) = ""
                    ' Only rows 4 to 8 of the result array are reset here; its other rows keep
                    ' whatever they held before the call.
                    lopend_docreg_resultarray(4, j) = 0
                    lopend_docreg_resultarray(5, j) = ""
                    lopend_docreg_resultarray(6, j) = 0
                    lopend_docreg_resultarray(7, j) = ""
                    lopend_docreg_resultarray(8, j) = 0
                Next

                ' ReDim without Preserve drops all attribute columns from any earlier load and
                ' leaves one column 0 at default values. The negative-number branch below treats
                ' that column as free.
                ReDim lopend_docreg_kenmerken_array(17, 0)


                ' Rows are handled in collection order. If two rows carry the same field number,
                ' the later row overwrites the earlier one's column. Each row with a negative
                ' number gets a column of its own, in order.
                For k = 0 To profielobject.ws_profile_fieldrows.Count - 1

                    ' Val reads the leading numeric part of the text, for example "7" gives 7.
                    ' Text that is not numeric gives 0, which matches neither branch below, so
                    ' that row is skipped. A fractional value is rounded when stored in the
                    ' Integer j.
                    j = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(2).ws_regprofile_field_value)

                    ' Field numbers above the input array's upper bound, and 0, fail this test and
                    ' also the negative test below, so those rows are ignored.
                    If j >= 1 And j <= UBound(lopend_docreg_inputarray, 2) Then
                        ' A column that receives a field row holds its own number in result row 4
                        ' and input row 6. Untouched columns hold 0 there from the reset.
                        lopend_docreg_resultarray(4, j) = j
                        lopend_docreg_inputarray(6, j) = j

                        lopend_docreg_inputarray(13, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value

                        lopend_docreg_resultarray(7, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(7).ws_regprofile_field_value)
                        ' Input row 4 is the mode that each Select below tests. Modes outside 1 to
                        ' 4 match no inner case and keep the value set from content 9.
                        lopend_docreg_inputarray(4, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(3).ws_regprofile_field_value)
                        lopend_docreg_resultarray(8, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(18).ws_regprofile_field_value)
                        ' Content 9 is the default value for every field. The cases below only
                        ' replace it. Cases that assign content 9 again store the same value, and
                        ' field numbers with no case (5, 6, 29, 30 and anything above 30) keep it
                        ' as it is.
                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value

                        Select Case j
                            ' Fields 1 and 2 take nu(4) for every mode from 1 to 4. Fields
                            ' 18 and 28 take it only for modes 1 to 3.
                            Case 1
                                'koppelveld 1
                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        ' For field 1 the profile's content 9 is discarded for
                                        ' every listed mode, and element 4 of nu is stored
                                        ' instead.
                                        lopend_docreg_inputarray(3, j) = nu(4)  'NOW aan koppelveld meegeven
                                    Case 4
                                        lopend_docreg_inputarray(3, j) = nu(4)
                                End Select

                            Case 2
                                'koppelveld 2
                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = nu(4)  'NOW aan koppelveld meegeven
                                    Case 4
                                        lopend_docreg_inputarray(3, j) = nu(4)
                                End Select
                            ' Fields 3 and 4 assign content 9 again for all four modes, so the
                            ' value from content 9 stands unchanged.
                            Case 3
                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                End Select
                            Case 4
                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                End Select
                            Case 5

                            Case 6

                            Case 7

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                End Select
                            ' For this field and the others shaped like it, mode 4 has an empty
                            ' branch and keeps content 9 from the earlier assignment. The outcome
                            ' is therefore the same for every mode.
                            Case 8

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select
                            Case 9

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select
                            Case 10

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        ' The column already holds content 9 at this point, so
                                        ' defaultdoccode and the column end up with the same
                                        ' value. Each field-10 row in modes 1 to 3 resets
                                        ' defaultdoccodeused to False. Mode 4 leaves both
                                        ' variables as they were before the call.
                                        defaultdoccode = lopend_docreg_inputarray(3, j)
                                        defaultdoccodeused = False
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value


                                    Case 4

                                End Select
                            Case 11
                                'Datum publicatie

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        Try
                                            ' Since regfieldrowhulp is 0, the stored value is
                                            ' today's date instead of content 9. An error here is
                                            ' swallowed and the column keeps content 9. Mode 4
                                            ' also keeps content 9.
                                            lopend_docreg_inputarray(3, j) = DateAdd(DateInterval.Day, regfieldrowhulp, Today())
                                        Catch

                                        End Try
                                    Case 4

                                End Select
                            Case 12
                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select
                            Case 13

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select
                            Case 14

                                Select Case lopend_docreg_inputarray(4, j)
                                    ' Field 14 handles mode 4 in the same branch, and the result
                                    ' is content 9 either way.
                                    Case 1, 2, 3, 4
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value

                                End Select
                            Case 15

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select
                            Case 16

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select
                            Case 17

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select
                            Case 18

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = nu(4)
                                    Case 4

                                End Select


                            Case 19

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select


                            Case 20

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select


                            Case 21

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select


                            Case 22

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select


                            Case 23

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select


                            Case 24

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select

                            Case 25

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select

                            Case 26

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select

                            Case 27

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(9).ws_regprofile_field_value
                                    Case 4

                                End Select

                            Case 28

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3
                                        lopend_docreg_inputarray(3, j) = nu(4)
                                    Case 4

                                End Select

                            Case 29

                                Select Case lopend_docreg_inputarray(4, j)
                                    ' Fields 29 and 30 have empty branches, so they keep content 9
                                    ' in every mode.
                                    Case 1, 2, 3

                                    Case 4

                                End Select


                            Case 30

                                Select Case lopend_docreg_inputarray(4, j)
                                    Case 1, 2, 3

                                    Case 4

                                End Select


                        End Select

                        ' These rows are set after the mode handling and do not depend on it.
                        ' Input rows 7 and 8 receive the same values as result rows 7 and 8.
                        lopend_docreg_inputarray(2, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(5).ws_regprofile_field_value)
                        lopend_docreg_inputarray(1, j) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(12).ws_regprofile_field_value
                        lopend_docreg_inputarray(5, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(11).ws_regprofile_field_value)
                        lopend_docreg_inputarray(7, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(7).ws_regprofile_field_value)
                        lopend_docreg_inputarray(8, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(18).ws_regprofile_field_value)

                        ' Row 9 is the numeric value of content 20. Row 10 starts as a copy of it,
                        ' so both hold the same number when the load ends.
                        lopend_docreg_inputarray(9, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(20).ws_regprofile_field_value)
                        lopend_docreg_inputarray(10, j) = lopend_docreg_inputarray(9, j)

                        ' The value from content 16 is copied into rows 0 to 8 of
                        ' lopend_docreg_gen_metadataveld for this column. That array is not
                        ' resized or reset here, so it needs at least nine rows and enough columns
                        ' for j. Columns of fields missing from the profile keep their earlier
                        ' metadata.
                        lopend_docreg_inputarray(12, j) = Val(profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(16).ws_regprofile_field_value)
                        lopend_docreg_gen_metadataveld(0, j) = lopend_docreg_inputarray(12, j)
                        lopend_docreg_gen_metadataveld(1, j) = lopend_docreg_inputarray(12, j)
                        lopend_docreg_gen_metadataveld(2, j) = lopend_docreg_inputarray(12, j)
                        lopend_docreg_gen_metadataveld(3, j) = lopend_docreg_inputarray(12, j)
                        lopend_docreg_gen_metadataveld(4, j) = lopend_docreg_inputarray(12, j)
                        lopend_docreg_gen_metadataveld(5, j) = lopend_docreg_inputarray(12, j)
                        lopend_docreg_gen_metadataveld(6, j) = lopend_docreg_inputarray(12, j)
                        lopend_docreg_gen_metadataveld(7, j) = lopend_docreg_inputarray(12, j)
                        lopend_docreg_gen_metadataveld(8, j) = lopend_docreg_inputarray(12, j)


                    Else

                        ' Only negative field numbers create attribute columns, and the negative
                        ' number itself is kept in row 6 of that column.
                        If j < 0 Then
                            ' Starts from the current last column index, which is 0 right after
                            ' the ReDim.
                            kenmerkkolom = UBound(lopend_docreg_kenmerken_array, 2)

                            ' The single column left by the ReDim counts as free while its row 6
                            ' is not negative. Once a negative number is stored there, every later
                            ' attribute row appends a column. For example, rows numbered -1, -2
                            ' and -3 land in columns 0, 1 and 2.
                            If kenmerkkolom = 0 Then
                                If lopend_docreg_kenmerken_array(6, 0) >= 0 Then
                                    kenmerkkolom = 0
                                Else

                                    ' ReDim Preserve can only change the last dimension, so
                                    ' columns are appended while rows stay fixed at 0 to 17, and
                                    ' the filled columns keep their contents.
                                    ReDim Preserve lopend_docreg_kenmerken_array(17, UBound(lopend_docreg_kenmerken_array, 2) + 1)
                                    kenmerkkolom = UBound(lopend_docreg_kenmerken_array, 2)

                                End If
                            Else

                                ReDim Preserve lopend_docreg_kenmerken_array(17, UBound(lopend_docreg_kenmerken_array, 2) + 1)
                                kenmerkkolom = UBound(lopend_docreg_kenmerken_array, 2)
                            End If

                            ' Storing the negative number in row 6 marks column 0 as taken for the
                            ' test above.
                            lopend_docreg_kenmerken_array(6, kenmerkkolom) = j

                            ' Rows 0 to 5, 7, 10 and 11 of the extra attribute column all start
                            ' from the same value, content 34 of the field row.
                            lopend_docreg_kenmerken_array(0, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value
                            lopend_docreg_kenmerken_array(4, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value

                            lopend_docreg_kenmerken_array(3, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value
                            lopend_docreg_kenmerken_array(2, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value
                            lopend_docreg_kenmerken_array(1, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value
                            lopend_docreg_kenmerken_array(5, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value

                            lopend_docreg_kenmerken_array(7, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value

                            lopend_docreg_kenmerken_array(10, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value
                            lopend_docreg_kenmerken_array(11, kenmerkkolom) = profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value

                            ' Only a content-34 value equal to 1 copies row 3 into row 8; any
                            ' other value leaves row 8 at its default. Rows 9 and 12 to 17 are
                            ' never written by this function.
                            Select Case profielobject.ws_profile_fieldrows(k).ws_regprofile_field_contents(34).ws_regprofile_field_value
                                Case 1
                                    If lopend_docreg_kenmerken_array(3, kenmerkkolom) IsNot Nothing Then
                                        ' Row 3 was just filled from content 34, so row 8 receives
                                        ' that same value.
                                        lopend_docreg_kenmerken_array(8, kenmerkkolom) = lopend_docreg_kenmerken_array(3, kenmerkkolom)
                                    End If

                            End Select

                        End If
                    End If
                Next

            Else
                ' A negative code touches none of the field arrays. The call reports failure only
                ' when leegtoegestaan is 1, and success for any other value, including the default
                ' 0.
                If leegtoegestaan = 1 Then
                    welgeladen = False
                End If
            End If
        Catch ex As Exception
            ' An exception stops the loop partway through. Columns filled before the failure keep
            ' their new values, later columns stay cleared, and the caller gets False.
            welgeladen = False
        End Try

        Return welgeladen
    End Function


End Class
