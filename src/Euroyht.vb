' Saves the values of a form's text boxes, combo boxes, labels and list box selections to a text
' file as "Name = value" lines, and restores them from that file. It also turns number strings
' that use either comma or dot separators into a Double, cuts a path back to its folder, checks
' strings for digits only, and opens a document with its associated program. se_TallennaFormi
' writes and se_LueFormi reads the same line format, so the " = " separator and the
' "Name.GetSelected(j)" key must stay the same in both. The reader finds list indexes by a fixed
' 13-character offset.
Imports System.IO
Imports System.Runtime.InteropServices

Module EuroYht

    ''' <summary>
    ''' ANSI entry point of the shell launcher, so strings are marshalled as ANSI.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias _
            "ShellExecuteA" (ByVal hwnd As IntPtr, _
            ByVal lpOperation As String, ByVal lpFile As String, _
            ByVal lpParameters As String, ByVal lpDirectory As String, _
            ByVal nShowCmd As Integer) As IntPtr


    ''' <summary>
    ''' Returns the handle of the desktop window.
    ''' </summary>
    Private Declare Function GetDesktopWindow Lib "user32" () As IntPtr

    ''' <summary>
    ''' Opens DocName with its associated program through the shell "Open" verb.
    ''' </summary>
    Function StartExe(ByVal exeName As String, ByVal DocName As String) As Long
        ' Only DocName is passed on, and Process.Start opens it with whatever program the system
        ' associates with it.
        System.Diagnostics.Process.Start(DocName)

    End Function

    ''' <summary>
    ''' Parses a number written with any mix of "." and "," separators. Only the last separator is
    ''' kept as the decimal point, and earlier ones are treated as thousands separators. Any runtime
    ''' error gives 0.
    ''' </summary>
    Function fe_yleisVal(lukuMerkkijono As String) As Double
        On Error GoTo v_virhe

        Dim mrk As String
        Dim je As String
        Dim i As Integer
        Dim k As Integer
        Dim pp As Integer

        je = ""
        i = 0
        mrk = lukuMerkkijono
        ' The two loops count the separators, dots first and then commas, into i. Each Right call
        ' drops everything up to and including the separator just found.
        pp = InStr(mrk, ".")
        Do While pp > 0
            i = i + 1
            mrk = Right(mrk, Len(mrk) - pp)
            pp = InStr(mrk, ".")
        Loop

        mrk = lukuMerkkijono
        pp = InStr(mrk, ",")
        Do While pp > 0
            i = i + 1
            mrk = Right(mrk, Len(mrk) - pp)
            pp = InStr(mrk, ",")
        Loop

        je = ""
        ' Spaces are dropped, and each separator lowers i. Only the separator that brings i to 0
        ' becomes ".". Example: "1.234,56" gives i=2, the dot takes i to 1 and is dropped, the
        ' comma takes it to 0 and becomes ".", so je is "1234.56".
        For k = 1 To Len(lukuMerkkijono)
            mrk = Mid(lukuMerkkijono, k, 1)
            Select Case mrk
                Case " "
                Case ".", ","
                    i = i - 1
                    If i = 0 Then je = je & "."
                Case Else
                    je = je & mrk
            End Select
        Next

        ' Val reads digits up to the first character it cannot use, so stray text after the number
        ' is ignored, and a string with no digits gives 0.
        fe_yleisVal = Val(je)
        Exit Function
v_virhe:
        fe_yleisVal = 0

    End Function

    ''' <summary>
    ''' Returns the path up to, but not including, its last backslash. A path with no backslash
    ''' gives "". On error the result stays at its default, Nothing.
    ''' </summary>
    Function fe_PaljasHakemisto(ByVal polku As String) As String
        On Error GoTo v_virhe
        Dim lopeta As Boolean
        Dim pituus As Integer
        Dim pp As Integer
        lopeta = False
        pituus = Len(polku)
        pp = 0
        ' pp counts characters from the end, including the backslash itself. For "C:\a\b.txt"
        ' (length 10) the loop stops with pp=6, and Left keeps 4 characters, "C:\a".
        Do While pp < pituus And Not lopeta
            If Mid$(polku, pituus - pp, 1) = "\" Then
                lopeta = True
            End If
            pp = pp + 1
        Loop

        fe_PaljasHakemisto = Left$(polku, pituus - pp)
        Exit Function
v_virhe:
    End Function

    ''' <summary>
    ''' Writes the form's values to file td in three passes: top-level text boxes, combo boxes and
    ''' labels; then each list box item's selection state; then the same three control types inside
    ''' each group box, one level deep only.
    ''' </summary>
    Sub se_TallennaFormi(td As String, f As Form)
        Dim mt As String
        Dim i As Integer
        Dim fp As StreamWriter
        Dim mi As Integer
        If File.Exists(td) Then
            ' Removing the old file first means the output holds only this save's lines.
            Kill(td)
        End If

        fp = My.Computer.FileSystem.OpenTextFileWriter(td, False)
        For i = 0 To f.Controls.Count - 1
            mi = -1
            If TypeOf (f.Controls.Item(i)) Is TextBox Then
                mi = -1
            ElseIf TypeOf (f.Controls.Item(i)) Is ComboBox Then
                mi = -1
            ElseIf TypeOf (f.Controls.Item(i)) Is Label Then
                mi = -1
            Else
                mi = 0
            End If
            If mi = -1 Then
                ' Combo boxes store their SelectedIndex rather than their text, so restoring
                ' depends on the item list being in the same order when the file is read.
                If TypeOf (f.Controls.Item(i)) Is ComboBox Then
                    Dim mcbo As ComboBox
                    mcbo = CType(f.Controls.Item(i), ComboBox)
                    mt = f.Controls.Item(i).Name & " = " & CStr(mcbo.SelectedIndex)
                    fp.WriteLine(mt)
                ElseIf TypeOf (f.Controls.Item(i)) Is TextBox Then
                    ' Text is written as is, so a value with a line break spans several lines, and
                    ' only its first line is read back as this control's value.
                    mt = f.Controls.Item(i).Name & " = " & f.Controls.Item(i).Text
                    fp.WriteLine(mt)
                ElseIf TypeOf (f.Controls.Item(i)) Is Label Then
                    mt = f.Controls.Item(i).Name & " = " & f.Controls.Item(i).Text
                    fp.WriteLine(mt)
                ElseIf TypeOf (f.Controls.Item(i)) Is GroupBox Then

                Else
                    mt = ""
                    fp.WriteLine(mt)
                End If
            End If

        Next
        For i = 0 To f.Controls.Count - 1
            If TypeOf (f.Controls.Item(i)) Is ListBox Then
                Dim j As Integer
                Dim mlist As ListBox
                mlist = CType(f.Controls.Item(i), ListBox)

                If mlist.Items.Count > 0 Then
                    For j = 0 To mlist.Items.Count - 1
                        ' Writes one line per item, e.g. "lstX.GetSelected(3) = True". The
                        ' ".GetSelected(" part is exactly 13 characters, and se_LueFormi relies on
                        ' this length to find the index.
                        mt = mlist.Name & ".GetSelected(" & CStr(j) & ") = " & CStr(mlist.GetSelected(j))
                        fp.WriteLine(mt)
                    Next
                End If

            End If
            mi = 0
        Next

        For i = 0 To f.Controls.Count - 1
            ' Only direct children of a group box are written. Controls inside a group box nested
            ' in another container are not reached.
            If TypeOf (f.Controls.Item(i)) Is GroupBox Then
                Dim j As Integer
                For j = 0 To f.Controls.Item(i).Controls.Count - 1

                    If TypeOf (f.Controls.Item(i).Controls.Item(j)) Is TextBox Then
                        mi = -1
                    ElseIf TypeOf (f.Controls.Item(i).Controls.Item(j)) Is ComboBox Then
                        mi = -1

                    ElseIf TypeOf (f.Controls.Item(i).Controls.Item(j)) Is Label Then
                        mi = -1
                    Else
                        mi = 0
                    End If
                    If mi = -1 Then
                        If TypeOf (f.Controls.Item(i).Controls.Item(j)) Is ComboBox Then
                            Dim mcbo As ComboBox
                            mcbo = CType(f.Controls.Item(i).Controls.Item(j), ComboBox)
                            mt = f.Controls.Item(i).Controls.Item(j).Name & " = " & CStr(mcbo.SelectedIndex)
                        ElseIf TypeOf (f.Controls.Item(i).Controls.Item(j)) Is TextBox Then
                            mt = f.Controls.Item(i).Controls.Item(j).Name & " = " & f.Controls.Item(i).Controls.Item(j).Text
                        ElseIf TypeOf (f.Controls.Item(i).Controls.Item(j)) Is Label Then
                            mt = f.Controls.Item(i).Controls.Item(j).Name & " = " & f.Controls.Item(i).Controls.Item(j).Text
                        Else
                            mt = ""
                        End If

                        fp.WriteLine(mt)
                        mi = 0

                    End If
                Next
                mi = 0
            End If
        Next

        ' Closing flushes the buffered lines to disk.
        fp.Close()
        fp = Nothing
    End Sub

    'tasan 1=kaikki, 2=TESKA
    Sub se_LueFormi(td As String, f As Form, Optional kerta As Integer = 1)
        Dim kentta As String
        Dim arvo As String
        Dim i As Integer
        Dim op As StreamReader
        Dim os As String
        Dim oi As Integer
        Dim mtbox As TextBox
        Dim mcbo As ComboBox
        Dim mlabel As Label
        Dim mlist As ListBox
        Dim mbool As Boolean
        Dim mi1 As Integer
        ' A missing file leaves the form unchanged.
        If Not File.Exists(td) Then
            Exit Sub
        End If

        op = New StreamReader(td)
        Try
            i = 0
            Do While Not op.EndOfStream
                i = i + 1
                os = op.ReadLine
                ' The first "=" splits the line. Left(os, oi - 2) drops " =", and Mid(os, oi + 2)
                ' skips "= ", so exactly one space is assumed on each side. Lines without "=" are
                ' skipped.
                oi = InStr(os, "=")
                If oi > 0 Then
                    kentta = Left(os, oi - 2)
                    arvo = Mid(os, oi + 2)
                    'tasan kaikki kentät nätisti
                    If kerta = 1 Then
                        For i = 0 To f.Controls.Count - 1
                            If f.Controls.Item(i).Name = kentta Then
                                If TypeOf (f.Controls.Item(i)) Is TextBox Then
                                    mtbox = CType(f.Controls.Item(i), TextBox)
                                    mtbox.Text = arvo
                                ElseIf TypeOf (f.Controls.Item(i)) Is ComboBox Then
                                    mcbo = CType(f.Controls.Item(i), ComboBox)
                                    Try
                                        ' Val turns non-numeric text into 0. An index outside the
                                        ' item list makes the assignment throw, and the control is
                                        ' then left with no selection (-1).
                                        mcbo.SelectedIndex = CInt(Val(arvo))
                                    Catch
                                        mcbo.SelectedIndex = -1
                                    End Try
                                ElseIf TypeOf (f.Controls.Item(i)) Is Label Then
                                    mlabel = CType(f.Controls.Item(i), Label)
                                    mlabel.Text = arvo
                                End If

                            End If
                        Next
                        For i = 0 To f.Controls.Count - 1
                            If TypeOf (f.Controls.Item(i)) Is ListBox Then
                                If f.Controls.Item(i).Name = "lstPaivakirjat" Then
                                    If kentta.Length >= f.Controls.Item(i).Name.Length Then
                                        ' The control name must be a prefix of the key. Adding 13
                                        ' skips ".GetSelected(", leaving e.g. "3)", which Val
                                        ' reads as 3.
                                        If f.Controls.Item(i).Name = kentta.Substring(0, f.Controls.Item(i).Name.Length) Then

                                            mlist = CType(f.Controls.Item(i), ListBox)
                                            If mlist.Items.Count > 0 Then
                                                mi1 = CInt(Val(kentta.Substring(f.Controls.Item(i).Name.Length + 13)))
                                                ' Only the exact text "True", as written by CStr on
                                                ' a Boolean, selects the item. Anything else clears
                                                ' it.
                                                If arvo = "True" Then mbool = True Else mbool = False
                                                Try
                                                    ' Errors from an index past the list's end, or from
                                                    ' a list that does not allow selection, are ignored,
                                                    ' so a saved list longer than the current one
                                                    ' restores only the items that still exist.
                                                    mlist.SetSelected(mi1, mbool)
                                                Catch
                                                End Try
                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        Next

                        For i = 0 To f.Controls.Count - 1
                            If TypeOf (f.Controls.Item(i)) Is GroupBox Then
                                Dim mcontrol As Control
                                ' Group box children are matched by name in the same way as
                                ' top-level controls, one level deep.
                                For Each mcontrol In f.Controls.Item(i).Controls

                                    If mcontrol.Name = kentta Then
                                        If TypeOf (mcontrol) Is TextBox Then
                                            mtbox = CType(mcontrol, TextBox)
                                            mtbox.Text = arvo
                                        ElseIf TypeOf (mcontrol) Is ComboBox Then
                                            mcbo = CType(mcontrol, ComboBox)
                                            Try
                                                mcbo.SelectedIndex = CInt(Val(arvo))
                                            Catch
                                                mcbo.SelectedIndex = -1
                                            End Try

                                        ElseIf TypeOf (mcontrol) Is Label Then
                                            mlabel = CType(mcontrol, Label)
                                            mlabel.Text = arvo

                                        End If
                                    End If
                                Next
                            End If

                        Next

                    ElseIf kerta = 2 Then
                        For i = 0 To f.Controls.Count - 1
                            If TypeOf (f.Controls.Item(i)) Is GroupBox Then
                                Dim mcontrol As Control
                                For Each mcontrol In f.Controls.Item(i).Controls

                                    If mcontrol.Name = kentta Then

                                        If TypeOf (mcontrol) Is ComboBox Then
                                            mcbo = CType(mcontrol, ComboBox)
                                            Try
                                                mcbo.SelectedIndex = CInt(Val(arvo))
                                            Catch
                                                mcbo.SelectedIndex = -1
                                            End Try
                                        End If
                                    End If
                                Next
                            End If
                        Next

                        For i = 0 To f.Controls.Count - 1
                            If TypeOf (f.Controls.Item(i)) Is ListBox Then
                                If f.Controls.Item(i).Name = "lstKustannuspaikat" Then
                                    If kentta.Length >= f.Controls.Item(i).Name.Length Then
                                        If f.Controls.Item(i).Name = kentta.Substring(0, f.Controls.Item(i).Name.Length) Then
                                            mlist = CType(f.Controls.Item(i), ListBox)


                                            If mlist.Items.Count > 0 Then
                                                mi1 = CInt(Val(kentta.Substring(f.Controls.Item(i).Name.Length + 13)))


                                                If arvo = "True" Then mbool = True Else mbool = False

                                                Try
                                                    mlist.SetSelected(mi1, mbool)
                                                Catch
                                                End Try
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next

                    ElseIf kerta = 3 Then
                        For i = 0 To f.Controls.Count - 1
                            If TypeOf (f.Controls.Item(i)) Is GroupBox Then
                                Dim mcontrol As Control
                                For Each mcontrol In f.Controls.Item(i).Controls

                                    ' Both the control name and the key must be cboKopiointitapa,
                                    ' so no other line in the file has any effect in this mode.
                                    If mcontrol.Name = "cboKopiointitapa" And kentta = "cboKopiointitapa" Then

                                        If TypeOf (mcontrol) Is ComboBox Then
                                            mcbo = CType(mcontrol, ComboBox)
                                            Try
                                                mcbo.SelectedIndex = CInt(Val(arvo))
                                            Catch
                                                mcbo.SelectedIndex = -1
                                            End Try
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            Loop

            op.Close()
            op = Nothing
        Catch
            op.Close()
            op = Nothing
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when every character is an ASCII digit or "-". The minus may appear
    ''' anywhere and more than once, so "1-2" passes. An empty string never sets the result, which
    ''' stays False.
    ''' </summary>
    Function fe_vainNumeroitaTaiMiinus(a As String) As Boolean
        Dim c As String
        Dim i As Integer

        For i = 0 To a.Length - 1
            c = a.Substring(i, 1)
            Select Case c
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "-"
                    fe_vainNumeroitaTaiMiinus = True
                Case Else
                    fe_vainNumeroitaTaiMiinus = False
                    Exit Function
            End Select
        Next


    End Function

    ''' <summary>
    ''' Same check as fe_vainNumeroitaTaiMiinus without the minus. An empty string gives False.
    ''' </summary>
    Function fe_vainNumeroita(a As String) As Boolean
        Dim c As String
        Dim i As Integer

        For i = 0 To a.Length - 1
            c = a.Substring(i, 1)
            Select Case c
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    fe_vainNumeroita = True
                Case Else
                    fe_vainNumeroita = False
                    Exit Function
            End Select
        Next


    End Function

End Module
