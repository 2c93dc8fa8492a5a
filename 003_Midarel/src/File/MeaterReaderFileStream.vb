' Decodes a binary meter-reader report made of three header bytes (hour, minute, day) followed by
' fixed 4-byte records, one per month. The constructors only forward to AbstractFileStream. Read
' for the base collection type hands work to the typed overload only for a MeaterReaderCollection.
' That overload numbers records by position from month 1 and keeps those whose year is not zero.
Imports Midarel.Common
Imports Midarel.Entity

Namespace File
    Public Class MeaterReaderFileStream
            Inherits AbstractFileStream

        Public Sub New(ByVal path As String)
            MyBase.New(path)
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As IO.FileMode)
            MyBase.New(path, mode)
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As IO.FileMode, ByVal access As IO.FileAccess)
            MyBase.New(path, mode, access)
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As IO.FileMode, ByVal access As IO.FileAccess, ByVal share As IO.FileShare)
            MyBase.New(path, mode, access, share)
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As IO.FileMode, ByVal access As IO.FileAccess, ByVal share As IO.FileShare, ByVal bufferSize As Integer)
            MyBase.New(path, mode, access, share, bufferSize)
        End Sub

        Public Sub New(ByVal path As String, ByVal mode As IO.FileMode, ByVal access As IO.FileAccess, ByVal share As IO.FileShare, ByVal bufferSize As Integer, ByVal options As IO.FileOptions)
            MyBase.New(path, mode, access, share, bufferSize, options)
        End Sub

        Public Sub New(ByVal stream As IO.Stream)
            MyBase.New(stream)
        End Sub


        Public Overrides Function Read(ByVal collection As Entity.ReportCollection) As Integer
            ' A VB function that reaches its end without Return yields 0, so any other collection
            ' type reads nothing and reports 0 bytes.
            If TypeOf collection Is MeaterReaderCollection Then Return Read(DirectCast(collection, MeaterReaderCollection))
        End Function

        Public Overloads Function Read(ByVal collection As MeaterReaderCollection) As Integer
            Dim readByts As Integer = 0

            Dim buffers() As Byte = New Byte(2) {}
            ' The header is read through the base stream's Read, and its byte count starts the
            ' running total.
            readByts += Read(buffers)
            collection.Hour = buffers(0)
            collection.Minute = buffers(1)
            collection.Day = buffers(2)

            Dim month As Integer = 1
            While Me.Length > Me.Position
                Dim entity As New MeaterReaderEntity
                entity.ReportType = Me.ReportType
                entity.Month = month
                ' The month counter advances even for records that are dropped, so the third
                ' record is month 3 whether or not the second was kept.
                month += 1
                readByts += Read(entity, 4)

                ' A zero year marks an empty slot; the record's bytes are still counted in the
                ' total.
                If entity.Year <> 0 Then collection.Items.Add(entity)
            End While
            Return readByts

        End Function

        Public Overloads Function Read(ByVal entity As MeaterReaderEntity, ByVal length As Integer) As Integer
            Dim readByts As Integer = 0
            Dim buffers() As Byte = New Byte(length - 1) {}
            readByts += Read(buffers, 0, buffers.Length)

            ' Year is a little-endian 16-bit value: bytes 4 and 1 give 1 * 256 + 4 = 260.
            entity.Year = buffers(1) * 256 + buffers(0)
            ' Zero day bytes leave that Day entry at whatever value the new entity already holds.
            If buffers(2) <> 0 Then entity.Day(0) = buffers(2)
            If buffers(3) <> 0 Then entity.Day(1) = buffers(3)

            Return readByts
        End Function

    End Class
End Namespace
