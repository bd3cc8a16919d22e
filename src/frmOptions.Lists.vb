' Fills the options dialog's currency and vehicle displays from the form's working copies, and
' reorders category arrays in place. Show_Curr and Show_Vehicles read TempCurrencies, TempOptions
' and TempTableVehicles, and rebuild their controls from scratch, so they can be called again
' after those copies change. Sort_Categ_Alphabet and MoveCateg both rearrange a Categ array passed
' by reference. They swap names and rebuild each entry's Remarks array element by element.
' MoveCateg uses lstCateg's selected index as the array index, so the list must show categories in
' array order.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the currency list and the default-currency combo from TempCurrencies. Both are
    ''' cleared first so repeated calls don't duplicate entries. If TempCurrencies is Nothing, both
    ''' stay empty and the combo text is left unchanged.
    ''' </summary>
    Private Sub Show_Curr()
        Dim x As Integer = 0

        lstCurr.Items.Clear()
        cmbCurrDefCurr.Items.Clear()

        If Not IsNothing(TempCurrencies) Then

            For x = 0 To UBound(TempCurrencies)
                cmbCurrDefCurr.Items.Add(TempCurrencies(x).Name)
                ' Every currency except EUR is listed with its Datum in parentheses; EUR is listed
                ' by name alone, and the combo always gets just the name.
                If TempCurrencies(x).Name = "EUR" Then
                    lstCurr.Items.Add(TempCurrencies(x).Name)
                Else
                    lstCurr.Items.Add(TempCurrencies(x).Name & "     (" & TempCurrencies(x).Datum & ")")
                End If
            Next x
            ' Selecting the saved default by text relies on its name matching one of the entries
            ' just added.
            cmbCurrDefCurr.Text = TempOptions.DefCurr.Name
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh display table from TempTableVehicles on every call, binds it to dgvVehicles,
    ''' then sizes the columns and attaches the header context menu.
    ''' </summary>
    Private Sub Show_Vehicles()
        Dim TempDataRow As DataRow = Nothing
        Dim x As Integer = 0
        Dim y As Integer

        TempTableViewVehicles = New DataTable

        ' Only "English" gets English headers; "Deutsch" and any other language value get the
        ' German ones, with the same column order and types in every case.
        Select Case mdlDataInOut.MainOptions.Language
            Case "Deutsch"
                TempTableViewVehicles.Columns.Add("ID")
                TempTableViewVehicles.Columns.Add("Name")
                TempTableViewVehicles.Columns.Add("Tachostand")
                TempTableViewVehicles.Columns.Add("Service anzeigen")
                TempTableViewVehicles.Columns.Add("Tachostand letzt. Serv.")
                TempTableViewVehicles.Columns.Add("Service Intervall")
                ' ID, mileage, last-service mileage and interval are Int32, and the service flag
                ' is Boolean, so the grid treats them as numbers and a check box; the name column
                ' keeps the default string type.
                TempTableViewVehicles.Columns(0).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(2).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(3).DataType = GetType(System.Boolean)
                TempTableViewVehicles.Columns(4).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(5).DataType = GetType(System.Int32)

            Case "English"
                TempTableViewVehicles.Columns.Add("ID")
                TempTableViewVehicles.Columns.Add("Name")
                TempTableViewVehicles.Columns.Add("Mileage")
                TempTableViewVehicles.Columns.Add("Monitor service")
                TempTableViewVehicles.Columns.Add("Mileage last service")
                TempTableViewVehicles.Columns.Add("Service interval")
                TempTableViewVehicles.Columns(0).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(2).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(3).DataType = GetType(System.Boolean)
                TempTableViewVehicles.Columns(4).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(5).DataType = GetType(System.Int32)

            Case Else
                TempTableViewVehicles.Columns.Add("ID")
                TempTableViewVehicles.Columns.Add("Name")
                TempTableViewVehicles.Columns.Add("Tachostand")
                TempTableViewVehicles.Columns.Add("Service anzeigen")
                TempTableViewVehicles.Columns.Add("Tachostand letzt. Serv.")
                TempTableViewVehicles.Columns.Add("Service Intervall")
                TempTableViewVehicles.Columns(0).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(2).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(3).DataType = GetType(System.Boolean)
                TempTableViewVehicles.Columns(4).DataType = GetType(System.Int32)
                TempTableViewVehicles.Columns(5).DataType = GetType(System.Int32)
        End Select

        ' Values are copied by position, so the first six columns of TempTableVehicles must follow
        ' the display column order and convert to its types.
        If Not IsNothing(TempTableVehicles) Then
            If TempTableVehicles.Rows.Count > 0 Then
                For x = 0 To TempTableVehicles.Rows.Count - 1
                    TempDataRow = TempTableViewVehicles.NewRow
                    TempDataRow(0) = TempTableVehicles.Rows(x).Item(0)
                    TempDataRow(1) = TempTableVehicles.Rows(x).Item(1)
                    TempDataRow(2) = TempTableVehicles.Rows(x).Item(2)
                    TempDataRow(3) = TempTableVehicles.Rows(x).Item(3)
                    TempDataRow(4) = TempTableVehicles.Rows(x).Item(4)
                    TempDataRow(5) = TempTableVehicles.Rows(x).Item(5)
                    TempTableViewVehicles.Rows.Add(TempDataRow)
                Next
            End If
        End If

        dgvVehicles.DataSource = TempTableViewVehicles


        ' Widths are set by index, so this expects the binding to have produced at least six grid
        ' columns.
        dgvVehicles.Columns(0).Width = CInt(DefaultWidthOptVehID)
        dgvVehicles.Columns(1).Width = CInt(DefaultWidthOptVehName)
        dgvVehicles.Columns(2).Width = CInt(DefaultWidthOptVehMileage)
        dgvVehicles.Columns(3).Width = CInt(DefaultWidthOptVehMonServ)
        dgvVehicles.Columns(4).Width = CInt(DefaultWidthOptVehLastServ)
        dgvVehicles.Columns(5).Width = CInt(DefaultWidthOptVehServInterv)

        If dgvVehicles.Columns.Count > 0 Then
            For y = 0 To dgvVehicles.Columns.Count - 1
                dgvVehicles.Columns(y).HeaderCell.ContextMenuStrip = cmnOptVehHeader
            Next y
        End If
    End Sub

    ''' <summary>
    ''' Sorts a Categ array in place by name, ascending or descending, comparing case-insensitively
    ''' with CompareMethod.Text. For each position x it compares against every later y and swaps as
    ''' soon as y should come first, so x always holds the best entry seen so far. Example,
    ''' ascending on b, A, c: at x=0, b and A swap, giving A, b, c, and no later comparison finds
    ''' anything out of order.
    ''' </summary>
    Private Sub Sort_Categ_Alphabet(ByVal SortAsc As Boolean, ByRef SortCateg() As Categ)
        Dim NotSorted As Boolean = False
        Dim SortNext As Integer = 0
        Dim x As Integer
        Dim y As Integer

        If Not IsNothing(SortCateg) Then
            ' Nothing or a single-element array (UBound 0) is left untouched.
            If UBound(SortCateg, 1) > 0 Then
                For x = 0 To UBound(SortCateg, 1)
                    For y = x + 1 To UBound(SortCateg, 1)
                        If SortAsc Then
                            If StrComp(SortCateg(x).Name, SortCateg(y).Name, CompareMethod.Text) > 0 Then
                                NotSorted = True
                                SortNext = y
                            End If
                        Else
                            If StrComp(SortCateg(x).Name, SortCateg(y).Name, CompareMethod.Text) < 0 Then
                                NotSorted = True
                                SortNext = y
                            End If
                        End If

                        ' A swap exchanges names and rebuilds each Remarks array element by
                        ' element, so the two entries end up with separate arrays. An entry whose
                        ' Remarks has no elements comes out as Nothing after the swap.
                        If NotSorted Then
                            Dim z As Integer
                            Dim TempItem As Categ

                            TempItem.Name = SortCateg(x).Name
                            TempItem.Remarks = Nothing

                            If Not IsNothing(SortCateg(x).Remarks) Then
                                For z = 0 To UBound(SortCateg(x).Remarks, 1)
                                    ReDim Preserve TempItem.Remarks(z)
                                    TempItem.Remarks(z) = SortCateg(x).Remarks(z)
                                Next z
                            End If

                            SortCateg(x).Name = SortCateg(SortNext).Name
                            SortCateg(x).Remarks = Nothing

                            If Not IsNothing(SortCateg(SortNext).Remarks) Then
                                For z = 0 To UBound(SortCateg(SortNext).Remarks, 1)
                                    ReDim Preserve SortCateg(x).Remarks(z)
                                    SortCateg(x).Remarks(z) = SortCateg(SortNext).Remarks(z)
                                Next z
                            End If

                            SortCateg(SortNext).Name = TempItem.Name
                            SortCateg(SortNext).Remarks = Nothing

                            If Not IsNothing(TempItem.Remarks) Then
                                For z = 0 To UBound(TempItem.Remarks, 1)
                                    ReDim Preserve SortCateg(SortNext).Remarks(z)
                                    SortCateg(SortNext).Remarks(z) = TempItem.Remarks(z)
                                Next z
                            End If

                            NotSorted = False
                        End If
                    Next y
                Next x
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected category with its neighbour above (Up) or below, then calls
    ''' Show_CategOptions and moves the list selection with the entry.
    ''' </summary>
    Private Sub MoveCateg(ByRef SortCategory() As Categ, ByVal Up As Boolean)
        Dim Selected As Integer = 0
        Dim x As Integer = 0
        Dim y As Integer = 0

        If Not IsNothing(SortCategory) Then
            Selected = lstCateg.SelectedIndex

            ' With no selection (-1) nothing changes.
            If Selected > -1 Then
                ' Up needs a row above and down needs a row below. With four entries (UBound 3),
                ' moving index 3 down is refused because 3 <= 2 is false, while index 2 swaps with
                ' 3.
                If (Up And Selected > 0) Or (Not Up And Selected <= UBound(SortCategory, 1) - 1) Then
                    Dim TempItem As Categ

                    ' The selected entry is saved, with its own copy of Remarks, before its
                    ' neighbour overwrites it.
                    TempItem.Name = SortCategory(Selected).Name
                    TempItem.Remarks = Nothing

                    If Not IsNothing(SortCategory(Selected).Remarks) Then
                        For x = 0 To UBound(SortCategory(Selected).Remarks, 1)
                            ReDim Preserve TempItem.Remarks(x)
                            TempItem.Remarks(x) = SortCategory(Selected).Remarks(x)
                        Next x
                    End If

                    If Up Then
                        SortCategory(Selected).Name = SortCategory(Selected - 1).Name
                        SortCategory(Selected).Remarks = Nothing

                        If Not IsNothing(SortCategory(Selected - 1).Remarks) Then
                            For x = 0 To UBound(SortCategory(Selected - 1).Remarks, 1)
                                ReDim Preserve SortCategory(Selected).Remarks(x)
                                SortCategory(Selected).Remarks(x) = SortCategory(Selected - 1).Remarks(x)
                            Next x
                        End If

                        SortCategory(Selected - 1).Name = TempItem.Name
                        SortCategory(Selected - 1).Remarks = Nothing

                        If Not IsNothing(TempItem.Remarks) Then
                            For x = 0 To UBound(TempItem.Remarks, 1)
                                ReDim Preserve SortCategory(Selected - 1).Remarks(x)
                                SortCategory(Selected - 1).Remarks(x) = TempItem.Remarks(x)
                            Next x
                        End If

                        Show_CategOptions()

                        ' Clearing the selection first makes the next assignment a real change,
                        ' even if the refresh left this index selected. That way the list's
                        ' selection handling runs for the moved entry.
                        lstCateg.SelectedIndex = -1
                        lstCateg.SelectedIndex = Selected - 1
                    Else
                        SortCategory(Selected).Name = SortCategory(Selected + 1).Name
                        SortCategory(Selected).Remarks = Nothing

                        If Not IsNothing(SortCategory(Selected + 1).Remarks) Then
                            For x = 0 To UBound(SortCategory(Selected + 1).Remarks, 1)
                                ReDim Preserve SortCategory(Selected).Remarks(x)
                                SortCategory(Selected).Remarks(x) = SortCategory(Selected + 1).Remarks(x)
                            Next x
                        End If

                        SortCategory(Selected + 1).Name = TempItem.Name
                        SortCategory(Selected + 1).Remarks = Nothing

                        If Not IsNothing(TempItem.Remarks) Then
                            For x = 0 To UBound(TempItem.Remarks, 1)
                                ReDim Preserve SortCategory(Selected + 1).Remarks(x)
                                SortCategory(Selected + 1).Remarks(x) = TempItem.Remarks(x)
                            Next x
                        End If

                        Show_CategOptions()

                        ' Same reselect as for moving up, but one row lower so the selection
                        ' follows the entry.
                        lstCateg.SelectedIndex = -1
                        lstCateg.SelectedIndex = Selected + 1
                    End If
                End If

            End If
        End If
    End Sub
End Class
