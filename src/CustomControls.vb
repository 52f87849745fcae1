''' <summary>
''' Subclasses of the stock Windows Forms Button, CheckBox and LinkLabel that add only public
''' fields, mostly string identifiers, and no behavior of their own. Each field stays Nothing, or
''' False for the Boolean, until the code that creates the control sets it.
''' </summary>
Public Class URLButton
    Inherits System.Windows.Forms.Button

    Public URLToOpen As String
End Class

Public Class VoteIssueIDButton
    Inherits System.Windows.Forms.Button

    Public voteissueid As String
End Class

Public Class LegislatorDetailButton
    Inherits System.Windows.Forms.Button

    Public govtrackid As String
End Class

Public Class LegislatorCheckBox
    Inherits System.Windows.Forms.CheckBox

    Public govtrackid As String
End Class

Public Class FlagCommentButton
    Inherits System.Windows.Forms.Button

    Public commentid As String
End Class

Public Class IssueTitleLabel
    Inherits System.Windows.Forms.LinkLabel

    Public voteissueid As String
End Class

Public Class ThumbButton
    Inherits System.Windows.Forms.Button

    Public govtrackid As String
    Public thumbdown As Boolean
End Class
