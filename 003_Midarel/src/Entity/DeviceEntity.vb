Imports PSC.Framework
Imports PSC.Framework.Net.Scripts


Namespace Entity
    ''' <summary>
    ''' Defines the device class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DeviceEntity
        Inherits AbstractEntity
        Implements IComparable,
                   IComparable(Of DeviceEntity),
                   IEquatable(Of DeviceEntity)

#Region " \ Constructors "

        ''' <summary>
        ''' Starts with SystemType and ServerType set to None and with empty script and truncate
        ''' collections. XmlSerializer fills the read-only collections in place.
        ''' </summary>
        Sub New()
        End Sub
#End Region

#Region " \ \ Public Properties "
        ''' <summary>
        ''' Gets or sets the system type.
        ''' </summary>
        ''' <value>SystemType</value>
        ''' <returns>SystemType</returns>
        ''' <remarks></remarks>
        Public Property SystemType As SystemTypes = SystemTypes.None

        ''' <summary>
        ''' Gets or sets the server type.
        ''' </summary>
        ''' <value>ServerTypes</value>
        ''' <returns>ServerTypes</returns>
        ''' <remarks></remarks>
        Public Property ServerType As ServerTypes = ServerTypes.None


        ''' <summary>
        ''' Gets or sets the Collection of <see cref="ScriptEntity" />s
        ''' </summary>
        ''' <value><see cref="ScriptEntity" /></value>
        ''' <returns><see cref="ScriptEntity" /></returns>
        ''' <remarks></remarks>
        <Xml.Serialization.XmlArrayItem(GetType(ScriptEntity))> _
        Public ReadOnly Property ScriptCollection As New ScriptCollection

        ''' <summary>
        ''' Gets the truncate file collection.
        ''' </summary>
        ''' <value>Truncate file collection.</value>
        ''' <returns>Truncate file collection.</returns>
        ''' <remarks></remarks>
        <Xml.Serialization.XmlArrayItem(GetType(TruncateEntity))> _
        Public ReadOnly Property TruncateCollection As New TruncateCollection

#End Region

#Region " \ Public Functions "

        ''' <summary>
        ''' Compares current type to another one's.
        ''' </summary>
        ''' <param name="obj">System type to be compared</param>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Overloads Function CompareTo(obj As Object) As Int32 Implements IComparable.CompareTo
            ' Nothing fails the TypeOf test and raises ArgumentException.
            If Not TypeOf obj Is DeviceEntity Then
                Throw New ArgumentException("obj")
            End If
            Return CompareTo(CType(obj, DeviceEntity))
        End Function

        ''' <summary>
        ''' Compares current type to another one's.
        ''' </summary>
        ''' <param name="other">System type to be compared</param>
        ''' <returns>Int32</returns>
        ''' <remarks></remarks>
        Public Overloads Function CompareTo(other As DeviceEntity) As Integer _
            Implements IComparable(Of DeviceEntity).CompareTo
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            ' Sorts by SystemType only. Devices with one system type but different server types
            ' compare as 0.
            Return Me.SystemType.CompareTo(other.SystemType)
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            If Not TypeOf obj Is DeviceEntity Then
                Return False
            End If
            Return Equals(CType(obj, DeviceEntity))
        End Function

        Public Overloads Function Equals(other As DeviceEntity) As Boolean _
            Implements IEquatable(Of DeviceEntity).Equals
            If other Is Nothing Then
                Return False
            End If
            ' Only SystemType and ScriptCollection decide equality. ServerType and
            ' TruncateCollection play no part.
            Return Me.SystemType.Equals(other.SystemType) And Me.ScriptCollection.Equals(other.ScriptCollection)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Built from the same two parts as Equals; keep the two in step.
            Return Me.SystemType.GetHashCode() Xor Me.ScriptCollection.GetHashCode()
        End Function

        Public Shared Operator =(x As DeviceEntity, y As DeviceEntity) As Boolean
            ' Two Nothing operands are equal, and Nothing never equals an instance.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        Public Shared Operator <>(x As DeviceEntity, y As DeviceEntity) As Boolean
            Return Not (x = y)
        End Operator
#End Region

    End Class


End Namespace
