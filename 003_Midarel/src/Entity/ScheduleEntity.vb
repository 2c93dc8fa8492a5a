' Holds one schedule entry as a number plus an hour and a minute, and converts the time to and
' from an hour-minute string.
Namespace Entity
Public Class ScheduleEntity

#Region " Private Fields "

  Private _no As Integer
  Private _hour As Integer
  Private _minute As Integer

#End Region

#Region " Public Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal no As Integer)
    _no = no
  End Sub

#End Region

#Region " Public Properties "

  Public Property No() As Integer
    Get
      Return Me._no
    End Get
    Set(ByVal value As Integer)
      Me._no = value
    End Set
  End Property

  Public Property Hour() As Integer
    Get
      Return Me._hour
    End Get
    Set(ByVal value As Integer)
      Me._hour = value
    End Set
  End Property

  Public Property Minute() As Integer
    Get
      Return Me._minute
    End Get
    Set(ByVal value As Integer)
      Me._minute = value
    End Set
  End Property

#End Region

#Region " Public Methods "

  Public Sub Parse(ByVal s As String)
    '*** 時間の解析
    Dim items() As String = s.Split(CChar(System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.TimeSeparator))
    ' A string is applied only if it splits into exactly two parts on the current culture's time
    ' separator; anything else leaves Hour and Minute unchanged, and a part that is not a number
    ' sets its field to 0.
    If items.Length = 2 Then
      Integer.TryParse(items(0), Me.Hour)
      Integer.TryParse(items(1), Me.Minute)
    End If
  End Sub

  Public Overloads Function ToString() As String
    ' Always zero-pads to two digits, so 7 and 5 give "07:05"; as an Overloads member, this format
    ' applies only through a ScheduleEntity-typed reference.
    Return String.Format("{0:D2}:{1:D2}", Me.Hour, Me.Minute)
  End Function

#End Region

End Class
End Namespace
