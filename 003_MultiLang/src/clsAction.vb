''' <summary>
''' Holds one queued step: its action type, the project item it targets and a language, either of
''' which may be Nothing.
''' </summary>
Public Class clsAction
    Public ActionType As enumActionType
    Public Pit As EnvDTE.ProjectItem
    Public Language As MyCultureInfo
End Class
