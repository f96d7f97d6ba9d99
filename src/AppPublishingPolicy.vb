''' <summary>
''' Defines the various states of medias that can be seen by users
''' </summary>
Public Enum ApprovalStatus
    NotRequired
    Pending
    Declined
    ''' <summary>
    ''' Granted has the same value as NotRequired (0), so the two cannot be told apart: comparisons
    ''' and ToString treat them as one, and an unset field reads as both.
    ''' </summary>
    Granted = NotRequired
End Enum

Public Structure AppAddPermission
    ''' <summary>
    ''' Policy ID
    ''' </summary>
    Public PublishingPolicyID As Integer
    ''' <summary>
    ''' Policy name
    ''' </summary>
    Public PublishingPolicyName As String
    ''' <summary>
    ''' User right to add visible media to apps
    ''' </summary>
    Public Restriction As PublishingPolicyAddPermission
    ''' <summary>
    ''' Indicates if the app needs administrator approval to be visible
    ''' </summary>
    Public ApprovalRequired As Boolean
    ''' <summary>
    ''' Indicates if the app is the default one offered to publish media of this policy
    ''' </summary>
    Public IsDefault As Boolean
    ''' <summary>
    ''' The values of Restriction under the names the publishing code uses.
    ''' </summary>
    Public Enum Active
        No_Additions_Allowed = PublishingPolicyAddPermission.PrivateOnly
        FacebookReRecording_Only = PublishingPolicyAddPermission.PublicOnly
        AllAdditions_Allowed_and_ACs = PublishingPolicyAddPermission.PrivateAndPublic
    End Enum
End Structure
