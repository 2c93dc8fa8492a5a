Imports System.IO
Imports Midarel.Entity

Namespace File

    ''' <summary>
    ''' Base of the binary report file readers: a stream over the file, read in records by the
    ''' subclass into a ReportCollection.
    ''' </summary>
    Public MustInherit Class AbstractFileStream
        Implements IDisposable

        Private _baseStream As Stream
        Private _reportType As ReportType

#Region "Constructors"
        Public Sub New(ByVal path As String)
            Me.New(New FileStream(path, FileMode.Open, FileAccess.Read))
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As FileMode)
            Me.New(New FileStream(path, mode))
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As FileMode, ByVal access As FileAccess)
            Me.New(New FileStream(path, mode, access))
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As FileMode, ByVal access As FileAccess, ByVal share As FileShare)
            Me.New(New FileStream(path, mode, access, share))
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As FileMode, ByVal access As FileAccess, ByVal share As FileShare, ByVal bufferSize As Integer)
            Me.New(New FileStream(path, mode, access, share, bufferSize))
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As FileMode, ByVal access As FileAccess, ByVal share As FileShare, ByVal bufferSize As Integer, ByVal options As FileOptions)
            Me.New(New FileStream(path, mode, access, share, bufferSize, options))
        End Sub

        ''' <summary>Reads from stream, which this instance closes when disposed.</summary>
        Public Sub New(ByVal stream As Stream)
            _baseStream = stream
        End Sub
#End Region

#Region "Properties"
        ''' <summary>Daily or monthly: the record layout depends on it.</summary>
        Public Property ReportType() As ReportType
            Get
                Return _reportType
            End Get
            Set(ByVal value As ReportType)
                _reportType = value
            End Set
        End Property

        Public ReadOnly Property Length() As Long
            Get
                Return _baseStream.Length
            End Get
        End Property

        Public ReadOnly Property Position() As Long
            Get
                Return _baseStream.Position
            End Get
        End Property
#End Region

#Region "Methods"
        ''' <summary>Fills buffer from the stream and returns the bytes read, fewer at its end.</summary>
        Public Overloads Function Read(ByVal buffer() As Byte) As Integer
            Return Read(buffer, 0, buffer.Length)
        End Function

        ''' <summary>Reads count bytes into buffer from offset and returns the bytes read, fewer at the stream's end.</summary>
        Public Overloads Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
            Dim total As Integer = 0
            Do While total < count
                Dim n As Integer = _baseStream.Read(buffer, offset + total, count - total)
                If n = 0 Then Exit Do
                total += n
            Loop
            Return total
        End Function

        ''' <summary>Reads the records of the file into collection and returns the bytes read.</summary>
        Public MustOverride Overloads Function Read(ByVal collection As ReportCollection) As Integer
#End Region

#Region "IDisposable Support"
        Private disposedValue As Boolean

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing AndAlso _baseStream IsNot Nothing Then
                    _baseStream.Dispose()
                End If
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
