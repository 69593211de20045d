Partial Public Class Frm_ChgPW
    ''' <summary>
    ''' Draws an etched separator across the form at y=110: a gray line with a white line one pixel
    ''' below it. Both end 20 pixels short of the form width, and each pen is disposed once it has
    ''' drawn.
    ''' </summary>
    Private Sub Frm_ChgPW_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim pn As Pen = New Pen(Color.Gray, 1)
        Dim pn1 As Pen = New Pen(Color.White, 1)
        e.Graphics.DrawLine(pn, 5, 110, Me.Width - 20, 110)
        e.Graphics.DrawLine(pn1, 5, 111, Me.Width - 20, 111)
        pn.Dispose()
        pn1.Dispose()
    End Sub

    ''' <summary>
    ''' The four text boxes share these handlers, which pass the sender on to the
    ''' WindowsApplication1.Text helpers together with this form's StatusBar1 where the helper takes
    ''' it.
    ''' </summary>
    Private Sub MixedControls_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles PasswordTextBox.KeyPress, UsernameTextBox.KeyPress, TextBox1.KeyPress, TextBox2.KeyPress
        WindowsApplication1.Text.KeyP(sender, e)
    End Sub

    Private Sub MixedControls_Leave(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles PasswordTextBox.Leave, UsernameTextBox.Leave, TextBox1.Leave, TextBox2.Leave
        WindowsApplication1.Text.LostF(sender, 1, StatusBar1, 0)
    End Sub

    Private Sub MixedControls_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles PasswordTextBox.KeyUp, UsernameTextBox.KeyUp, TextBox1.KeyUp, TextBox2.KeyUp
        WindowsApplication1.Text.KeyU(sender, e, StatusBar1)
    End Sub

    Private Sub MixedControls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles PasswordTextBox.Click, UsernameTextBox.Click, TextBox1.Click, TextBox2.Click
        WindowsApplication1.Text.GotF(sender, StatusBar1)
    End Sub

    ''' <summary>
    ''' Each time any of the four boxes gains focus, the Tag of all four is reset to the same string
    ''' before GotF runs. The Click handler calls GotF without resetting them.
    ''' </summary>
    Private Sub MixedControls_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles PasswordTextBox.GotFocus, UsernameTextBox.GotFocus, TextBox1.GotFocus, TextBox2.GotFocus
        Me.UsernameTextBox.Tag = "1,0,0,S,"",true"
        Me.PasswordTextBox.Tag = "1,0,0,S,"",true"
        Me.TextBox1.Tag = "1,0,0,S,"",true"
        Me.TextBox2.Tag = "1,0,0,S,"",true"
        WindowsApplication1.Text.GotF(sender, StatusBar1)
    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        ' Length rules are checked before any database access, and the bounds are inclusive: 7
        ' characters is rejected, while 8 or 16 characters pass.
        If TextBox1.Text.Length < 8 Then
            MsgBox("La password deve essere lunga almeno 8 caratteri")
            Exit Sub
        End If

        If TextBox1.Text.Length > 16 Then
            MsgBox("La password deve essere lunga al massimo 16 caratteri")
            Exit Sub
        End If

        ' The confirmation must match exactly. On a mismatch, focus returns to the first
        ' new-password box.
        If TextBox1.Text <> TextBox2.Text Then
            MsgBox("Ridigitata nuova password in maniera errata", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " A T T E N Z I O N E !!!")
            TextBox1.Focus()
            Exit Sub
        End If

        ' The username is sent as a 255-character Unicode parameter, not concatenated into the SQL
        ' text. Db must already be open.
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = Db
        Cmd.CommandText = "Select * from XX_Users where Codice = ?"
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        Cmd.Parameters.Append(Cmd.CreateParameter("Codice", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, UsernameTextBox.Text))

        Dim Utenti As New ADODB.Recordset
        ' The lock type is optimistic, so the current row's PassWord field can be assigned and
        ' written back with Update.
        Utenti.Open(Cmd, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        If Utenti.EOF Then
            Utenti.Close()
            MsgBox("Utente sconosciuto", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " A T T E N Z I O N E !!!")
            UsernameTextBox.Focus()
            Exit Sub
        Else
            ' The stored value is a hash, so the typed old password is hashed before comparison.
            ' Each early exit closes the recordset before showing its message.
            If Utenti.Fields.Item("PassWord").Value <> getMd5Hash(PasswordTextBox.Text) Then
                Utenti.Close()
                MsgBox("Vecchia password errata", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " A T T E N Z I O N E !!!")
                PasswordTextBox.Focus()
                Exit Sub
            End If
            ' Hashing the new password and comparing it with the stored hash rejects reusing the
            ' current password.
            If Utenti.Fields.Item("PassWord").Value = getMd5Hash(TextBox1.Text) Then
                Utenti.Close()
                MsgBox("La nuova password deve essere diversa dalla precedente", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, " A T T E N Z I O N E !!!")
                TextBox1.Focus()
                Exit Sub
            End If
            ' Only the first row matching the code is changed. The form closes only after a
            ' successful update.
            Utenti.Fields.Item("PassWord").Value = getMd5Hash(TextBox1.Text)
            Utenti.Update()
            Utenti.Close()
            MsgBox("Password modificata con successo", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, " A T T E N Z I O N E !!!")
            Me.Close()
        End If

    End Sub

End Class
