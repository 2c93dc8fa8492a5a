' Holds mail settings: a message's address, subject and body, one server setting each for SMTP and
' POP3, and a POP-before-SMTP flag. Each server setting keeps an address, port, port-customize
' flag, user ID and password as plain values. MailSettingEntity clones both server objects, so
' changing a copy's server never reaches the original, while strings and flags are copied by
' value. In both classes, ICloneable.Clone and the typed Clone go through the same CloneableClone,
' so the two paths give equal copies.
Imports System.ComponentModel

Namespace Entity
    Public Class MailServerSettingEntity
        Implements ICloneable

        Public Sub New()
            MyBase.New()
        End Sub

        Private _ipAddress As String = String.Empty
        <DefaultValue("")> _
        Public Property IPAddress() As String
            Get
                Return _ipAddress
            End Get
            Set(ByVal value As String)
                _ipAddress = value
            End Set
        End Property

        ''' <summary>
        ''' 0 is both the start value and the DefaultValue. Nothing in this class ties it to
        ''' PortNumberCustomize.
        ''' </summary>
        Private _portNumber As Integer = 0
        <DefaultValue(0)> _
        Public Property PortNumber() As Integer
            Get
                Return _portNumber
            End Get
            Set(ByVal value As Integer)
                _portNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Stored next to PortNumber, with no code in this class that reads it.
        ''' </summary>
        Private _portNumberCustomize As Boolean = False
        <DefaultValue(False)> _
        Public Property PortNumberCustomize() As Boolean
            Get
                Return _portNumberCustomize
            End Get
            Set(ByVal value As Boolean)
                _portNumberCustomize = value
            End Set
        End Property

        Private _userId As String = String.Empty
        <DefaultValue("")> _
        Public Property UserID() As String
            Get
                Return _userId
            End Get
            Set(ByVal value As String)
                _userId = value
            End Set
        End Property

        ''' <summary>
        ''' Held as a plain string and copied as it is by CloneableClone.
        ''' </summary>
        Private _password As String = String.Empty
        <DefaultValue("")> _
        Public Property Password() As String
            Get
                Return _password
            End Get
            Set(ByVal value As String)
                _password = value
            End Set
        End Property

        Public Shadows Function Clone() As MailServerSettingEntity
            Return CType(Me.CloneableClone(), MailServerSettingEntity)
        End Function

        ''' <summary>
        ''' Builds the copy through the public setters. Since those setters only assign, this
        ''' amounts to copying the five fields.
        ''' </summary>
        Protected Shadows Function CloneableClone() As Object

            Dim copy As New MailServerSettingEntity
            With copy
                .IPAddress = Me._ipAddress
                .PortNumber = Me._portNumber
                .PortNumberCustomize = Me._portNumberCustomize
                .UserID = Me._userId
                .Password = Me._password
            End With
            Return copy

        End Function

        ''' <summary>
        ''' The ICloneable path returns the same kind of copy as the typed Clone.
        ''' </summary>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Me.CloneableClone()
        End Function

    End Class 'MailServerSettingEntity

    Public Class MailSettingEntity
        Implements ICloneable

        Public Sub New()
            MyBase.New()
        End Sub

        Private _address As String = String.Empty
        <DefaultValue("")> _
        Public Property Address() As String
            Get
                Return _address
            End Get
            Set(ByVal value As String)
                _address = value
            End Set
        End Property

        Private _subject As String = String.Empty
        <DefaultValue("")> _
        Public Property Subject() As String
            Get
                Return _subject
            End Get
            Set(ByVal value As String)
                _subject = value
            End Set
        End Property

        Private _body As String = String.Empty
        <DefaultValue("")> _
        Public Property Body() As String
            Get
                Return _body
            End Get
            Set(ByVal value As String)
                _body = value
            End Set
        End Property

        ''' <summary>
        ''' Each instance gets its own server objects at construction, so two new MailSettingEntity
        ''' objects do not start out sharing one. The setter accepts any instance, including
        ''' Nothing.
        ''' </summary>
        Private _smtpServer As New MailServerSettingEntity
        Public Property SmtpServer() As MailServerSettingEntity
            Get
                Return _smtpServer
            End Get
            Set(ByVal value As MailServerSettingEntity)
                _smtpServer = value
            End Set
        End Property

        Private _pop3Server As New MailServerSettingEntity
        Public Property Pop3Server() As MailServerSettingEntity
            Get
                Return _pop3Server
            End Get
            Set(ByVal value As MailServerSettingEntity)
                _pop3Server = value
            End Set
        End Property

        ''' <summary>
        ''' Starts False and, like the other flags here, is only stored and copied.
        ''' </summary>
        Private _popBeforeSmtpCheck As Boolean = False
        <DefaultValue(False)> _
        Public Property PopBeforeSmtpCheck() As Boolean
            Get
                Return _popBeforeSmtpCheck
            End Get
            Set(ByVal value As Boolean)
                _popBeforeSmtpCheck = value
            End Set
        End Property

        Public Shadows Function Clone() As MailSettingEntity
            Return CType(Me.CloneableClone(), MailSettingEntity)
        End Function

        Protected Shadows Function CloneableClone() As Object

            Dim copy As New MailSettingEntity
            With copy
                .Address = Me._address
                .Subject = Me._subject
                .Body = Me._body
                ' The nested Clone calls make the copy's servers independent of this object's. A
                ' server set to Nothing makes this line throw NullReferenceException.
                .SmtpServer = Me._smtpServer.Clone()
                .Pop3Server = Me._pop3Server.Clone()
                .PopBeforeSmtpCheck = Me._popBeforeSmtpCheck
            End With
            Return copy

        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Me.CloneableClone()
        End Function
    End Class 'MailSettingEntity
End Namespace
