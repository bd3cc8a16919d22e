''' <summary>
''' Input filters for text boxes. Each takes the text and caret index by reference and steps through
''' the characters one at a time. When a character is kept, the index moves on. When a character is
''' removed, the index stays put, so the next character slides into the same position. Every removal
''' moves the caller's caret back by one, and the caller writes both values back.
''' </summary>
Module mdlCheckFunctions

    ''' <summary>
    ''' Keeps the digits and the first decimal separator of the current culture. For example, with
    ''' separator ".", input "1,2.3a" becomes "12.3" and the caret moves back by two.
    ''' </summary>
    Public Sub Kontr_TextBox_Zahl(ByRef Eingabe As String, ByRef SelIndex As Integer)

        Dim zB As Integer
        Dim ZahlEingabe As String
        Dim DecKomma As Boolean
        With System.Globalization.NumberFormatInfo.CurrentInfo
            If Eingabe <> "" Then
                zB = 0
                DecKomma = False
                While zB < Eingabe.Length
                    ZahlEingabe = Eingabe.Substring(zB, 1)
                    Select Case ZahlEingabe
                        Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                            zB = zB + 1
                        ' Once DecKomma is set, every later separator is removed like any other
                        ' character. Signs and group separators are never kept.
                        Case .NumberDecimalSeparator
                            If Not DecKomma Then
                                zB = zB + 1
                                DecKomma = True
                            Else
                                Eingabe = Eingabe.Remove(zB, 1)
                                SelIndex = SelIndex - 1
                            End If
                        Case Else
                            Eingabe = Eingabe.Remove(zB, 1)
                            SelIndex = SelIndex - 1
                    End Select
                End While
            End If
        End With

    End Sub

    Public Sub Kontr_TextBox_Integer(ByRef Eingabe As String, ByRef SelIndex As Integer)

        If Eingabe <> "" Then
            ' The text is truncated to seven characters before filtering, so the result has at
            ' most seven digits. For example, "12a34567890" becomes "12a3456" and then "123456".
            If Eingabe.Length > 7 Then
                Eingabe = Left(Eingabe, 7)
            End If
            Dim zB As Integer
            Dim ZahlEingabe As String

            zB = 0
            While zB < Eingabe.Length
                ZahlEingabe = Eingabe.Substring(zB, 1)
                Select Case ZahlEingabe
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                        zB = zB + 1
                    Case Else
                        Eingabe = Eingabe.Remove(zB, 1)
                        SelIndex = SelIndex - 1
                End Select
            End While
        End If
    End Sub

    Sub Kontr_TextBox_PreventChar(ByRef Eingabe As String, ByRef SelIndex As Integer, ByVal ForbChar() As String)

        Dim zB As Integer = 0
        Dim zF As Integer = 0
        Dim ForbCharFound As Boolean = False

        If Eingabe <> "" And Not IsNothing(ForbChar) Then
            While zB < Eingabe.Length
                ForbCharFound = False
                For zF = 0 To UBound(ForbChar)
                    ' Each entry is compared with one character of the input, so an entry longer
                    ' than one character never matches. A ForbChar of Nothing leaves the text
                    ' unchanged.
                    If Eingabe.Substring(zB, 1) = ForbChar(zF) Then
                        ForbCharFound = True
                        Exit For
                    End If
                Next
                If ForbCharFound Then
                    Eingabe = Eingabe.Remove(zB, 1)
                    SelIndex = SelIndex - 1
                Else
                    zB = zB + 1
                End If
            End While
        End If

    End Sub

End Module
