Imports System.ComponentModel
Imports PSC.Framework

Namespace Entity
    ''' <summary>
    ''' Ties a path, name and search pattern to a ReportType and a FileOperation. Every property has
    ''' a DefaultValue equal to its initializer, so default values are left out of the XML and come
    ''' back from the initializers on load; change both together. The namespace qualification on
    ''' FileOperation makes it refer to the enum rather than the property of the same name.
    ''' </summary>
    Public Class FileMappingEntity
        Inherits AbstractEntity
        Implements IComparable,
                   IComparable(Of FileMappingEntity),
                   IEquatable(Of FileMappingEntity)

#Region " \ Constructors "

        Sub New() 
        End Sub

#End Region

#Region " \ \ Public Properties "
        ''' <summary>
        ''' Gets or sets the file path. 
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        <DefaultValue("")> _
        Public Property Path As String = String.Empty

        ''' <summary>
        ''' Gets or sets the file name.
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        <DefaultValue("")> _
        Public Property Name As String = String.Empty

        ''' <summary>
        ''' Gets the type the report belong to.
        ''' </summary>
        ''' <value>ReportType</value>
        ''' <returns>ReportType</returns>
        ''' <remarks></remarks>
        <DefaultValue(ReportType.None)> _
        Public Property ReportType As ReportType = ReportType.None

        ''' <summary>
        ''' Gets or sets the file operation.
        ''' </summary>
        ''' <value>FileOperation</value>
        ''' <returns>FileOperation</returns>
        ''' <remarks></remarks>
        <DefaultValue(Midarel.FileOperation.None)> _
        Public Property FileOperation As FileOperation = Midarel.FileOperation.None

        ''' <summary>
        ''' Gets or sets the replace file name is using which search pattern 
        ''' </summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        <DefaultValue("")> _
        Public Property SearchPattern As String = String.Empty

#End Region

#Region " \ Public Functions "
        ''' <summary>
        ''' Compares to.
        ''' </summary>
        ''' <param name="obj">The Object obj.</param>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Overloads Function CompareTo(obj As Object) As Int32 Implements IComparable.CompareTo
            ' Nothing fails the TypeOf test and raises ArgumentException.
            If TypeOf obj Is FileMappingEntity = False Then
                Throw New ArgumentException("obj")
            End If
            Return CompareTo(CType(obj, FileMappingEntity))
        End Function

        ''' <summary>
        ''' Compares to.
        ''' </summary>
        ''' <param name="other">The FileMappingEntity obj.</param>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Overloads Function CompareTo(other As FileMappingEntity) As Int32 _
            Implements IComparable(Of FileMappingEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            Dim result As Int32
            ' The order is Path, then Name, then SearchPattern, then ReportType; each key matters
            ' only on a tie in the one before it. For example, equal Paths with Names "a" and "b"
            ' return a negative result from Name. FileOperation takes no part, so mappings that
            ' differ only in FileOperation compare as 0 while not being Equal.
            result = Me.Path.CompareTo(other.Path)
            If result <> 0 Then
                Return result
            End If
            result = Me.Name.CompareTo(other.Name)
            If result <> 0 Then
                Return result
            End If
            result = Me.SearchPattern.CompareTo(other.SearchPattern)
            If result <> 0 Then
                Return result
            End If
            Return Me.ReportType.CompareTo(other.ReportType)
        End Function

        ''' <summary>
        ''' Equals.
        ''' </summary>
        ''' <param name="obj">The Object obj.</param>
        ''' <returns>True or False</returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(obj As Object) As Boolean
            If TypeOf obj Is FileMappingEntity = False Then
                Return False
            End If
            Return Equals(CType(obj, FileMappingEntity))
        End Function

        ''' <summary>
        ''' Equals.
        ''' </summary>
        ''' <param name="other">The FileMappingEntity obj.</param>
        ''' <returns>True or False</returns>
        ''' <remarks></remarks>
        Public Overloads Function Equals(other As FileMappingEntity) As Boolean _
            Implements IEquatable(Of FileMappingEntity).Equals
            If other Is Nothing Then
                Return False
            End If
            ' Unlike CompareTo, this includes FileOperation. Keep this list and GetHashCode
            ' identical, so that equal mappings always hash alike.
            Return Me.Path.Equals(other.Path) And _
                   Me.Name.Equals(other.Name) And _
                   Me.ReportType.Equals(other.ReportType) And _
                   Me.FileOperation.Equals(other.FileOperation) And _
                   Me.SearchPattern.Equals(other.SearchPattern)
        End Function

        ''' <summary>
        ''' Gets the hash code for this instance.
        ''' </summary>
        ''' <returns>The hash code.</returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHashCode() As Integer
            Return Me.Path.GetHashCode() Xor _
                   Me.Name.GetHashCode() Xor _
                   Me.ReportType.GetHashCode() Xor _
                   Me.FileOperation.GetHashCode() Xor _
                   Me.SearchPattern.GetHashCode()
        End Function

        Public Shared Operator =(x As FileMappingEntity, y As FileMappingEntity) As Boolean
            ' Two Nothing operands are equal, and Nothing never equals an instance.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(x As FileMappingEntity, y As FileMappingEntity) As Boolean
            ' Defined through = so the two operators can never disagree.
            Return Not x = y
        End Operator
#End Region

    End Class
End Namespace
