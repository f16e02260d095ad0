' Describes one row of a CSV message log for the LINQtoCSV library. Each attributed field or
' property is bound to a column by its FieldIndex, which runs from 1 to 44 with no gaps. That
' index fixes the column order when rows are written and when a file is read by position. Every
' mapped value, including flags such as IsUnread, is held as raw text, so turning it into a
' boolean or number is left to callers. Three trailing members carry no CsvColumn attribute.
Imports LINQtoCSV

Public Class CsvLogDetails
    ''' <summary>
    ''' Every column is marked CanBeNull, so an empty field is allowed. Most mapped members start as
    ''' String.Empty, so an instance built in code writes empty text rather than Nothing.
    ''' </summary>
    <CsvColumn(FieldIndex:=1, CanBeNull:=True)> _
    Public Property CreatedTime As String = String.Empty
    <CsvColumn(FieldIndex:=2, CanBeNull:=True)> _
    Public Property UserID As String = String.Empty
    <CsvColumn(FieldIndex:=3, CanBeNull:=True)> _
    Public Property Type As String = String.Empty
    <CsvColumn(FieldIndex:=4, CanBeNull:=True)> _
    Public Property DisplayName As String = String.Empty

    <CsvColumn(FieldIndex:=5, CanBeNull:=True)> _
    Public Property MessageID As String = String.Empty
    <CsvColumn(FieldIndex:=6, CanBeNull:=True)> _
    Public Property Message As String = String.Empty
    <CsvColumn(FieldIndex:=7, CanBeNull:=True)> _
    Public Property IsUnread As String = String.Empty
    <CsvColumn(FieldIndex:=8, CanBeNull:=True)> _
    Public Property GroupChatKey As String = String.Empty
    <CsvColumn(FieldIndex:=9, CanBeNull:=True)> _
    Public Property IsGroupChat As String = String.Empty
    <CsvColumn(FieldIndex:=10, CanBeNull:=True)> _
    Public Property IsFile As String = String.Empty
    <CsvColumn(FieldIndex:=11, CanBeNull:=True)> _
    Public Property IsCustomMessage As String = String.Empty
    <CsvColumn(FieldIndex:=12, CanBeNull:=True)> _
    Public Property MailType As String = String.Empty
    <CsvColumn(FieldIndex:=13, CanBeNull:=True)> _
    Public Property MailSubject As String = String.Empty
    <CsvColumn(FieldIndex:=14, CanBeNull:=True)> _
    Public Property FilesAttached As String
    <CsvColumn(FieldIndex:=15, CanBeNull:=True)> _
    Public Property PluginID As String
    ''' <summary>
    ''' FromServerKey is a public field rather than a property. LINQtoCSV maps both kinds, so the
    ''' attribute binds it the same way, as it does for the other fields from index 28 on.
    ''' </summary>
    <CsvColumn(FieldIndex:=16, CanBeNull:=True)> _
    Public FromServerKey As String = String.Empty
    <CsvColumn(FieldIndex:=17, CanBeNull:=True)> _
    Public Property IsEdit As String = String.Empty
    <CsvColumn(FieldIndex:=18, CanBeNull:=True)> _
    Public Property IsDelete As String = String.Empty
    <CsvColumn(FieldIndex:=19, CanBeNull:=True)> _
    Public Property IsSecure As String = String.Empty
    <CsvColumn(FieldIndex:=20, CanBeNull:=True)> _
    Public Property AutoClose As String = String.Empty
    <CsvColumn(FieldIndex:=21, CanBeNull:=True)> _
    Public Property IsApiNotify As String = String.Empty
    <CsvColumn(FieldIndex:=22, CanBeNull:=True)> _
    Public Property ApiColor As String = String.Empty
    <CsvColumn(FieldIndex:=23, CanBeNull:=True)> _
    Public Property IsApiAlert As String = String.Empty
    <CsvColumn(FieldIndex:=24, CanBeNull:=True)> _
    Public Property IsDelivered As String = String.Empty
    <CsvColumn(FieldIndex:=25, CanBeNull:=True)> _
    Public Property IsGroupChatSubject As String = String.Empty
    <CsvColumn(FieldIndex:=26, CanBeNull:=True)> _
    Public Property MailToUsers As String = String.Empty
    <CsvColumn(FieldIndex:=27, CanBeNull:=True)> _
    Public Property MailCCUsers As String = String.Empty

    <CsvColumn(FieldIndex:=28, CanBeNull:=True)> _
    Public IsRightsideNotify As String = String.Empty

    <CsvColumn(FieldIndex:=29, CanBeNull:=True)> _
    Public IsVoiceCall As String = String.Empty

    <CsvColumn(FieldIndex:=30, CanBeNull:=True)> _
    Public IsPluginFile As String = String.Empty

    <CsvColumn(FieldIndex:=31, CanBeNull:=True)> _
    Public ReplyMessageID As String = String.Empty

    <CsvColumn(FieldIndex:=32, CanBeNull:=True)> _
    Public IsAcknowledgementMessage As String = String.Empty

    <CsvColumn(FieldIndex:=33, CanBeNull:=True)> _
    Public ApiTitle As String = String.Empty

    <CsvColumn(FieldIndex:=34, CanBeNull:=True)> _
    Public AtNotificationUser As String = String.Empty

    <CsvColumn(FieldIndex:=35, CanBeNull:=True)> _
    Public IsAtNotification As String = String.Empty

    <CsvColumn(FieldIndex:=36, CanBeNull:=True)> _
    Public FileDescription As String = String.Empty
    ''' <summary>
    ''' The field 37 contains IsHTML; for mail instances
    ''' </summary>
    <CsvColumn(FieldIndex:=37, CanBeNull:=True)> _
    Public IsHTML As String = String.Empty

    <CsvColumn(FieldIndex:=38, CanBeNull:=True)> _
    Public IsPeer As String = String.Empty

    <CsvColumn(FieldIndex:=39, CanBeNull:=True)> _
    Public MailToNames As String = String.Empty

    <CsvColumn(FieldIndex:=40, CanBeNull:=True)> _
    Public MailCCNames As String = String.Empty

    <CsvColumn(FieldIndex:=41, CanBeNull:=True)> _
    Public RemoteServerID As String = String.Empty


    <CsvColumn(FieldIndex:=42, CanBeNull:=True)> _
   Public IsReactedMessage As String = String.Empty

    ''' <summary>
    ''' TableName is a property placed between two fields, and its column position comes only from
    ''' FieldIndex 43, not from whether it is a field or a property.
    ''' </summary>
    <CsvColumn(FieldIndex:=43, CanBeNull:=True)> _
    Public Property TableName As String = String.Empty


    ''' <summary>
    ''' IsVotedMessage holds the highest index, 44. A new mapped column goes after it at 45, so
    ''' every existing column keeps its position in files already written.
    ''' </summary>
    <CsvColumn(FieldIndex:=44, CanBeNull:=True)> _
    Public IsVotedMessage As String = String.Empty


    ''' <summary>
    ''' SortNumber, SortMonth and CreatedDateOnly have no CsvColumn attribute and no index. They
    ''' begin as 0, Nothing and DateTime.MinValue until assigned.
    ''' </summary>
    Public Property SortNumber As Long
    Public Property SortMonth As String
    Public Property CreatedDateOnly As DateTime
End Class
