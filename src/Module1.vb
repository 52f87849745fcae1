''' <summary>
''' Holds application-wide state shared by every form: the signed-in member's identity, lists of
''' downloaded records, comment-filter codes and page counters, plus plain data classes whose fields
''' are mostly strings. Because all members are Public in a module, any form can read or replace
''' them directly, so the code that fills a value must run before the code that reads it. None of
''' the ArrayList fields is created here, so each stays Nothing until some code assigns a new list.
''' </summary>
Module Module1

    'Member Information
    Public useremail As String
    ''' <summary>
    ''' These start as Nothing; in VB a comparison with "" using = also treats Nothing as equal to
    ''' an empty string.
    ''' </summary>
    Public usernickname As String = Nothing
    Public uniqueID As String = Nothing
    Public password As String
    Public fbsynced As Boolean

    'Variables to Store Just Summary Information For All Approvals And Comments
    Public needVoteSummaryUpdate As Boolean = False

    ''' <summary>
    ''' Remains Nothing until a President instance is assigned, so readers must check before using
    ''' its fields.
    ''' </summary>
    Public myPresident As President
    Public myLegislators As ArrayList
    Public myApprovals As ArrayList
    Public myBills As ArrayList
    Public myComments As ArrayList
    Public myTallies As ArrayList
    Public myVoteRecords As ArrayList
    Public myLenses As ArrayList

    'Comment filters for different screen
    Public SHOW_REP_COMMENTS As Integer = 40
    ''' <summary>
    ''' These codes are ordinary Integer fields rather than constants, so they keep these values
    ''' only while no code assigns to them.
    ''' </summary>
    Public SHOW_BILL_COMMENTS As Integer = 41
    Public SHOW_GLOBAL_COMMENTS As Integer = 50
    Public SHOW_FB_COMMENTS As Integer = 51
    ''' <summary>
    ''' Copies the value 50 once at startup; later changes to SHOW_GLOBAL_COMMENTS do not change
    ''' this field.
    ''' </summary>
    Public currentCommentFilter As Integer = SHOW_GLOBAL_COMMENTS
    ''' <summary>
    ''' Each list keeps its own page counter starting at 0, so paging one view leaves the others
    ''' unchanged.
    ''' </summary>
    Public currentCommentPageNum As Integer = 0
    Public currentAnsweredPageNum As Integer = 0
    Public currentUnansweredPageNum As Integer = 0

    'Vote Category and Vote Title Globals
    Public myVoteTitles As ArrayList
    Public myCategories As ArrayList

    'Vote tracking
    Public currentLegislator As String = Nothing
    Public currentVoteIssueID As String = Nothing

    'Main Detail Classes
    Public Class President
        Public govtrackid As String
        ''' <summary>
        ''' Percentages and counts are stored as strings, so they must be parsed before any
        ''' arithmetic or numeric sorting.
        ''' </summary>
        Public approvepercent As String
        Public totalapprovevotes As String
        Public uservote As String
        Public twitterid As String
        Public repImage As PictureBox
    End Class

    Public Class LegislatorApproval
        Public govtrackid As String
        Public percent As String
        Public approvecount As String
        Public uservote As String
    End Class

    Public Class VoteIssue
        Public voteissueid As String
        Public issuedescription As String
        Public voteyear As String
        Public votetitle As String
        Public category As String
        Public votehighlights As String
        Public status As String
        Public billurl As String
        Public foxnewsurl As String
        Public cnnnewsurl As String
        Public abcnewsurl As String
        ''' <summary>
        ''' Not created by the class, so it is Nothing until code assigns a list to it.
        ''' </summary>
        Public LensArray As ArrayList
    End Class

    Public Class VoteTitles
        Public voteissueid As String
        Public votetitle As String
    End Class
    Public Class VoteCategories
        Public category As String
    End Class


    Public Class LensInfo
        Public lensownerid As String
        Public lensownername As String
        Public lensdonateallowed As String
        Public lensownerwebsite As String
        Public lenscode As String
        Public lenshighlights As String
        Public lensmoreinfolink As String
        Public lensfeatured As String
        Public lenssubscribed As String
        Public lensownerdescription As String
    End Class

    Public Class FriendComment
        Public commentid As String
        Public username As String
        Public commentdate As String
        Public comment As String
    End Class

    Public Class StateTally
        Public state As String
        ''' <summary>
        ''' Vote counts are kept as text; for example "12" and "9" sort as text with "9" after "12".
        ''' </summary>
        Public yesvotes As String
        Public novotes As String
    End Class

    Public Class VoteRecord
        Public votetitle As String
        Public votecast As String
    End Class

    Public Class Legislator
        Public govtrackid As String
        Public senatorid As String
        Public agreecount As String
        Public disagreecount As String
        Public title As String
        Public senatorname As String
        Public totalvotes As String
        Public skippedvotes As String
        Public percentagree As String
        Public agreedissues As String
        Public disagreedissues As String
        Public twitterid As String
        Public donateallowed As String
        ''' <summary>
        ''' Holds a reference to a PictureBox control, so the record is tied to a UI object rather
        ''' than only image data.
        ''' </summary>
        Public repImage As PictureBox
    End Class

    'Profile Information
    Public profileExists As Boolean = False

End Module
