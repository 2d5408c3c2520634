Namespace My

    Partial Friend Class MyApplication

        ' Form1's default instance: Initialisation_Form and New_Data_Module call Form1's members.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CAN3_Writer.Form1
        End Sub

    End Class

End Namespace
