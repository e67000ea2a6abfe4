Namespace Global.App.Machine
    ''' <summary>
    ''' The running application and its main window, for the parts that reach them from below.
    ''' </summary>
    Public NotInheritable Class ApplicationHost
        ''' <summary>
        ''' The program's MainForm: the same instance the application framework shows.
        ''' </summary>
        Public Shared ReadOnly Property MainForm() As Global.BeadDesigner.MainForm
            Get
                Return Global.BeadDesigner.My.Forms.MainForm
            End Get
        End Property

        Public Shared ReadOnly Property AppInstance() As Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase
            Get
                Return Global.BeadDesigner.My.Application
            End Get
        End Property
    End Class
End Namespace
