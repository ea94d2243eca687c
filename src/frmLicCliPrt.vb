' Paints the form's own gradient background, accepts only digits in the port box, and enables OK
' only while that box has text. OK records the typed port and the fixed range 27000-27009 in the
' shared m_arrPortsTCP list before closing.
Imports System.Drawing.Drawing2D

Public Class frmLicCliPrt

    ''' <summary>
    ''' The bitmap is rebuilt only when the client size has changed. A same-sized image returns
    ''' early; otherwise the old one is disposed first, which releases its memory.
    ''' </summary>
    Protected Overrides Sub OnLayout(ByVal e As System.Windows.Forms.LayoutEventArgs)
        MyBase.OnLayout(e)

        If BackgroundImage IsNot Nothing Then
            If BackgroundImage.Size = Me.ClientSize Then
                Exit Sub
            Else
                BackgroundImage.Dispose()
                BackgroundImage = Nothing
            End If
        End If

        Dim rc As New Rectangle(New Point(0, 0), Me.ClientSize)
        Dim bmp As New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        Dim br As New LinearGradientBrush(rc, ControlPaint.LightLight(Me.BackColor), Me.BackColor, LinearGradientMode.Horizontal)
        ' Focus 0 puts the full BackColor at the left edge and fades toward the LightLight tint at
        ' the right.
        br.SetBlendTriangularShape(0)
        g.FillRectangle(br, rc)
        g.Dispose()
        br.Dispose()
        BackgroundImage = bmp
    End Sub

    Private Sub txtPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtPort.KeyPress
        ' Backspace is let through so the user can still delete.
        If Char.IsNumber(e.KeyChar) Or e.KeyChar = ControlChars.Back Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtPort_TextChanged(sender As Object, e As System.EventArgs) Handles txtPort.TextChanged
        If txtPort.Text.Length > 0 Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        ' The Contains check keeps a typed port from being listed twice. The range string below is
        ' added as a single entry.
        If Not m_arrPortsTCP.Contains(txtPort.Text) Then m_arrPortsTCP.Add(txtPort.Text)
        m_arrPortsTCP.Add("27000-27009")
        Me.Close()
    End Sub
End Class
