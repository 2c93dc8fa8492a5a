Imports PSC.Framework

Namespace Entity
    ''' <summary>
    ''' Defines the log file entity class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class LogEntity
        Inherits AbstractEntity
        Implements IComparable, IComparable(Of LogEntity)


#Region " \ Constructors "

        ''' <summary>
        ''' Sets a new LogEntity class instance.
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()

        End Sub

#End Region

#Region " \ \ Public Properties "

        ''' <summary>
        ''' Gets or sets the file name.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        Public Property FileName As String = String.Empty

        ''' <summary>
        ''' Gets or sets the size.
        ''' </summary>
        ''' <value>Int64</value>
        ''' <returns>Int64</returns>
        ''' <remarks></remarks>
        Public Property Size As Long = 0

        ''' <summary>
        ''' Gets or sets the last write date.
        ''' </summary>
        ''' <value>DateTime</value>
        ''' <remarks></remarks>
        Public Property LastWriteDate As Date = Date.MinValue

        ''' <summary>
        ''' Gets or sets the success flag.
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <remarks></remarks>
        Public Property IsSuccess As Boolean = False

        ''' <summary>
        ''' Gets or sets the "is restore" flag.
        ''' </summary>
        ''' <value>Boolean</value>
        ''' <remarks></remarks>
        Public Property IsRestore As Boolean = False

#End Region

#Region " \ Public Functions "

        ''' <summary>
        ''' Compares current file name to another one.
        ''' </summary>
        ''' <param name="obj">LogEntity to be compared</param>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Overloads Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
            ' Nothing fails the TypeOf test, so it raises ArgumentException here, not
            ' ArgumentNullException.
            If TypeOf obj Is LogEntity = False Then
                Throw New ArgumentException("obj")
            End If
            Return CompareTo(CType(obj, LogEntity))
        End Function

        ''' <summary>
        ''' Compares current file name to another one.
        ''' </summary>
        ''' <param name="other">LogEntity to be compared</param>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Overloads Function CompareTo(ByVal other As LogEntity) As Integer _
            Implements IComparable(Of LogEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            ' Orders by FileName only, using the current culture and case-sensitive rules; a
            ' Nothing name sorts before any other. Size, LastWriteDate and the flags never affect
            ' the order.
            Return String.Compare(Me.FileName, other.FileName)
        End Function

#End Region

    End Class
End Namespace
