''' <summary>
''' Names the fields of a logged message record. Values are implicit and count up from zero in
''' declaration order, so CreatedTime is 0 and IsVotedMessage is 43. Inserting or reordering a
''' member shifts every value after it.
''' </summary>
Friend Enum CsvLogEnum
    CreatedTime
    UserID
    Type
    DisplayName
    MessageID
    Message
    IsUnread
    GroupChatKey
    IsGroupChat
    IsFile
    IsCustomMessage
    MailType
    MailSubject
    FilesAttached
    PluginID
    FromServerKey
    IsEdit
    IsDelete
    IsSecure
    AutoClose
    IsApiNotify
    ApiColor
    IsApiAlert
    IsDelivered
    IsGroupChatSubject
    MailToUsers
    MailCCUsers
    IsRightsideNotify
    IsVoiceCall
    IsPluginFile
    ReplyMessageID
    IsAcknowledgementMessage
    ApiTitle
    AtNotificationUser
    IsAtNotification
    FileDescription
    IsHTML
    IsPeer
    MailToNames
    MailCCNames
    RemoteServerID
    IsReactedMessage
    TableName
    IsVotedMessage
End Enum
