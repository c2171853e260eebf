''' <summary>
''' Builds one label's raw printer command string from a grid row, stacking up to four lines whose
''' kind is chosen by four combo boxes. ConstructRAW writes a fixed header, then reads the combo
''' boxes in order. For each line it appends a text, barcode or QR element and advances a running
''' position, so each element follows the one before. GetFieldName supplies the grid column each
''' element reads. Output is built only for the one printer and media constant pair, and any other
''' pair yields an empty string.
''' </summary>
Module BarcodePrinting
    ''' <summary>
    ''' Heights are in layout units. Each placed line advances the position by its height plus GAP,
    ''' times 10.
    ''' </summary>
    Public Const TEXT_HEIGHT As Integer = 3
    Public Const BARCODE_HEIGHT As Integer = 12
    Public Const GAP As Integer = 1

    Class PrinterTypes
        Public Const Toshiba_EV4T_GS13_QM_R As String = "Toshiba EV4T-GS13-QM-R"
    End Class

    Class MediaTypes
        Public Const ZSelect_70x32 As String = "Z-Select 70mm x 32mm"
    End Class

    Class LabelTypes
        Public Const _Operator As String = "Operators"
        Public Const Location As String = "Locations"
        Public Const Status As String = "Statuses"
        Public Const Item As String = "Item"
    End Class

    Public Function ConstructRAW(ByVal PrinterType As String, ByVal MediaType As String, ByVal LabelType As String, ByVal r As DataGridViewRow, ByVal cbLine1 As ComboBox, ByVal cbLine2 As ComboBox, ByVal cbLine3 As ComboBox, ByVal cbLine4 As ComboBox, ByVal Copies As Integer, ByVal RequiredHeight As Integer) As String
        Dim Offset As Integer = 0
        Dim RAW_String As String = ""
        Dim B_LineType As String = ""
        ' Picks a prefix written before barcode and QR data only, not before text. A LabelType
        ' other than "0", "1" or "2" leaves it empty.
        Select Case LabelType
            Case "0"
                B_LineType = "."
            Case "1"
                B_LineType = "+"
            Case "2"
                B_LineType = "-"
        End Select

        Offset = (32 - RequiredHeight) / 2
        If Offset < 0 Then Offset = 0
        Select Case PrinterType
            Case PrinterTypes.Toshiba_EV4T_GS13_QM_R
                Select Case MediaType
                    Case MediaTypes.ZSelect_70x32
                        ' Centres RequiredHeight inside 32, then shifts back by 1.5. Offset is an
                        ' Integer, so each Double result is rounded to even on assignment.
                        ' Example: RequiredHeight 20 gives 6, then 6 - 1.5 = 4.5 rounds to 4, so
                        ' left starts at 40.
                        Offset = (32 - (RequiredHeight)) / 2
                        Offset = Offset - 1.5
                        If Offset < 0 Then Offset = 0

                        Dim top As Integer = 50
                        Dim left As Integer = Offset * 10
                        ' pvcnt and xbcnt are separate element counters, written as two digits, so
                        ' each text element and each barcode element in the label gets its own
                        ' number.
                        Dim pvcnt As Integer = 0
                        Dim xbcnt As Integer = 0

                        ' Fixed header commands that must come before any element.
                        RAW_String &= "{D0340,0700,0320|}"
                        RAW_String &= "{C|}"

                        'Line1
                        Select Case cbLine1.SelectedIndex
                            ' Index 0 leaves the line blank: nothing is emitted and left does not
                            ' move, so later lines move up into its place.
                            Case 0
                            Case 2 'bar
                                ' Writes a barcode of the row's code column at left + 15, then
                                ' grows left by 130. Example: left 40 gives position 0055 and a
                                ' next left of 170.
                                RAW_String &= "{XB" & xbcnt.ToString("00") & ";0050," & (left + 15).ToString("0000") & ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" & B_LineType & r.Cells(GetFieldName(cbLine1)).Value.ToString & "|}"
                                left += (BARCODE_HEIGHT + GAP) * 10
                                xbcnt += 1
                            Case 3 'qr
                                ' A QR code uses the same position and advance as a barcode; only
                                ' the fixed parameters differ.
                                RAW_String &= "{XB" & xbcnt.ToString("00") & ";0050," & (left + 15).ToString("0000") & ",9,1,02,0,0098,+0000000000,000,0,00=" & B_LineType & r.Cells(GetFieldName(cbLine1)).Value.ToString & "|}"
                                left += (BARCODE_HEIGHT + GAP) * 10
                                xbcnt += 1
                            ' Index 1 and any index above 3 print text. Index 1 reads the code
                            ' column, and higher indexes read the column named by the selected
                            ' item. Text sits at left + 30 and advances left by 40, e.g. left 40
                            ' gives 0070 and a next left of 80.
                            Case Else
                                ' The cell's Value must be non-Nothing, since ToString is called
                                ' on it directly.
                                RAW_String &= "{PV" & pvcnt.ToString("00") & ";0050," & (left + 30).ToString("0000") & ",0030,0030,B,00,B=" & r.Cells(GetFieldName(cbLine1)).Value.ToString & "|}"
                                left += (TEXT_HEIGHT + GAP) * 10
                                pvcnt += 1
                        End Select

                        'Line2
                        Select Case cbLine2.SelectedIndex
                            Case 0
                            Case 2 'bar
                                RAW_String &= "{XB" & xbcnt.ToString("00") & ";0050," & (left + 15).ToString("0000") & ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" & B_LineType & r.Cells(GetFieldName(cbLine2)).Value.ToString & "|}"
                                left += (BARCODE_HEIGHT + GAP) * 10
                                xbcnt += 1
                            Case 3 'qr
                                RAW_String &= "{XB" & xbcnt.ToString("00") & ";0050," & (left + 15).ToString("0000") & ",9,1,02,0,0098,+0000000000,000,0,00=" & B_LineType & r.Cells(GetFieldName(cbLine2)).Value.ToString & "|}"
                                left += (BARCODE_HEIGHT + GAP) * 10
                                xbcnt += 1
                            Case Else
                                RAW_String &= "{PV" & pvcnt.ToString("00") & ";0050," & (left + 30).ToString("0000") & ",0030,0030,B,00,B=" & r.Cells(GetFieldName(cbLine2)).Value.ToString & "|}"
                                left += (TEXT_HEIGHT + GAP) * 10
                                pvcnt += 1
                        End Select

                        'Line3
                        Select Case cbLine3.SelectedIndex
                            Case 0
                            Case 2 'bar
                                RAW_String &= "{XB" & xbcnt.ToString("00") & ";0050," & (left + 15).ToString("0000") & ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" & B_LineType & r.Cells(GetFieldName(cbLine3)).Value.ToString & "|}"
                                left += (BARCODE_HEIGHT + GAP) * 10
                                xbcnt += 1
                            Case 3 'qr
                                RAW_String &= "{XB" & xbcnt.ToString("00") & ";0050," & (left + 15).ToString("0000") & ",9,1,02,0,0098,+0000000000,000,0,00=" & B_LineType & r.Cells(GetFieldName(cbLine3)).Value.ToString & "|}"
                                left += (BARCODE_HEIGHT + GAP) * 10
                                xbcnt += 1
                            Case Else
                                RAW_String &= "{PV" & pvcnt.ToString("00") & ";0050," & (left + 30).ToString("0000") & ",0030,0030,B,00,B=" & r.Cells(GetFieldName(cbLine3)).Value.ToString & "|}"
                                left += (TEXT_HEIGHT + GAP) * 10
                                pvcnt += 1
                        End Select

                        'Line4
                        Select Case cbLine4.SelectedIndex
                            Case 0
                            Case 2 'bar
                                RAW_String &= "{XB" & xbcnt.ToString("00") & ";0050," & (left + 15).ToString("0000") & ",3,1,02,02,05,05,02,0,0098,+0000000000,0,00=" & B_LineType & r.Cells(GetFieldName(cbLine4)).Value.ToString & "|}"
                                left += (BARCODE_HEIGHT + GAP) * 10
                                xbcnt += 1
                            Case 3 'qr
                                RAW_String &= "{XB" & xbcnt.ToString("00") & ";0050," & (left + 15).ToString("0000") & ",9,1,02,0,0098,+0000000000,000,0,00=" & B_LineType & r.Cells(GetFieldName(cbLine4)).Value.ToString & "|}"
                                left += (BARCODE_HEIGHT + GAP) * 10
                                xbcnt += 1
                            Case Else
                                RAW_String &= "{PV" & pvcnt.ToString("00") & ";0050," & (left + 30).ToString("0000") & ",0030,0030,B,00,B=" & r.Cells(GetFieldName(cbLine4)).Value.ToString & "|}"
                                left += (TEXT_HEIGHT + GAP) * 10
                                pvcnt += 1
                        End Select

                        ' Closing command carrying the copy count padded to four digits. It is
                        ' appended after all elements.
                        RAW_String &= "{XS;I," & Copies.ToString("0000") & ",0002C5211" & "|}"

                    ' An unknown media type returns "" rather than partial output.
                    Case Else
                        Return ""
                End Select
            ' An unknown printer type also returns "".
            Case Else
                Return ""
        End Select
        Return RAW_String
    End Function
    ''' <summary>
    ''' Maps a combo box choice to a grid column name. Indexes 1 to 3 all mean the code column,
    ''' whose name comes from Common.config.BLP_LabelType rather than from the LabelType argument of
    ''' ConstructRAW. Any value other than "0", "1" or "2" picks the item column.
    ''' </summary>
    Private Function GetFieldName(ByVal cb As ComboBox) As String

        Select Case cb.SelectedIndex
            Case 0
                Return ""
            Case 1, 2, 3
                If Common.config.BLP_LabelType = "0" Then
                    Return "Operator Code"
                ElseIf Common.config.BLP_LabelType = "1" Then
                    Return "Location Code"
                ElseIf Common.config.BLP_LabelType = "2" Then
                    Return "Status Code"
                Else
                    Return "Item Code"
                End If
            ' Indexes above 3 use the selected item's text directly as the column name, so the
            ' item list must match the grid's column names.
            Case Else
                Return CStr(cb.SelectedItem)
        End Select
    End Function

End Module
