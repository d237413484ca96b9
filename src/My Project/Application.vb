Namespace My
    Partial Friend Class MyApplication

        ''' <summary>
        ''' Sets the default Form1 instance as the application's main form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DeviceApplication1.My.Forms.Form1
        End Sub

    End Class
End Namespace
