Imports System.Reflection

''' <summary>
''' Test helpers: settings and database set-up, pumping the message loop, sending keys to a form
''' and answering modal dialogs.
''' </summary>
Module Ui
    ''' <summary>Puts the user settings back to their defaults (Mono's Reset saves them empty).</summary>
    Sub ResetSettings()
        With CyroVel.My.MySettings.Default
            For Each p As Configuration.SettingsProperty In .Properties
                .Item(p.Name) = Convert.ChangeType(p.DefaultValue, p.PropertyType)
            Next
            .Save()
        End With
    End Sub

    ''' <summary>Runs one statement on the default database through the program's clsDb.</summary>
    Function Sql(ByVal statement As String) As DataTable
        Dim db As New clsDb
        Assert.True(db.getConn())
        Dim dt As New DataTable
        Dim msg As String = ""
        If statement.StartsWith("SELECT") Then
            Assert.True(db.execQuery(statement, dt, msg), msg)
        Else
            Assert.NotEqual(-1, db.execCommand(statement, msg))
        End If
        db.closeConn()
        Return dt
    End Function

    ''' <summary>Opens a main window as the program does, with its DB summary window.</summary>
    Function OpenMain() As fCommandExec
        Dim main As New fCommandExec
        main.Show()
        Pump()
        Return main
    End Function

    ''' <summary>The one open window of type T (Mono keeps a window closed in its Load listed).</summary>
    Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).Single(Function(f) Not f.IsDisposed)
    End Function

    Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(w) Not w.IsDisposed).ToList()
            f.Close()
        Next
        Pump(20)
    End Sub

    Sub Pump(Optional ByVal ms As Integer = 100)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < until
    End Sub

    ''' <summary>Raises KeyDown then KeyPress on the form, as its KeyPreview receives a key.</summary>
    Sub SendKey(ByVal frm As Form, ByVal keyData As Keys, Optional ByVal ch As Char = Nothing)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        GetType(Control).GetMethod("OnKeyDown", flags).Invoke(frm, {New KeyEventArgs(keyData)})
        If ch <> Nothing Then
            GetType(Control).GetMethod("OnKeyPress", flags).Invoke(frm, {New KeyPressEventArgs(ch)})
        End If
        Pump(20)
    End Sub

    ''' <summary>Types text into box as key strokes (WM_CHAR; ChrW(8) is Backspace).</summary>
    Sub TypeText(ByVal box As TextBoxBase, ByVal text As String)
        For Each ch As Char In text
            SendToBox(box, &H102, AscW(ch))
        Next
    End Sub

    ''' <summary>Presses key in box as a key stroke arrives (WM_KEYDOWN), through the form's KeyPreview.</summary>
    Sub PressKey(ByVal box As TextBoxBase, ByVal key As Keys)
        SendToBox(box, &H100, key)
    End Sub

    Private Sub SendToBox(ByVal box As TextBoxBase, ByVal msg As Integer, ByVal wParam As Integer)
        Dim args As Object() = {Message.Create(box.Handle, msg, New IntPtr(wParam), IntPtr.Zero)}
        box.GetType().GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, args)
        Pump(20)
    End Sub

    ''' <summary>Answers a file dialog with path, and closes any other modal window.</summary>
    Function ChooseFile(ByVal path As String) As Action(Of Form)
        Return Sub(dlg)
                   Dim name = dlg.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   If name Is Nothing Then
                       dlg.Close()
                   Else
                       name.Text = path
                       CType(dlg.AcceptButton, Button).PerformClick()
                   End If
               End Sub
    End Function

    ''' <summary>
    ''' Runs act, and answers each modal window that opens meanwhile with answer.
    ''' Returns the text of each message box, and the title of each other window, that was answered.
    ''' </summary>
    Function WithDialogs(ByVal act As Action, ByVal answer As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If known.Contains(f) OrElse Not f.Modal Then Continue For
                                     known.Add(f)
                                     Dim message = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                     seen.Add(If(message Is Nothing, f.Text, CStr(message.GetValue(f))))
                                     answer(f)
                                 Next
                             End Sub
        tmr.Start()
        Try
            act()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
        Return seen
    End Function
End Module
