' Stand-in for PSC.Framework.Collections.GenericCollection(Of T) (the maker's framework, not to be
' had): a typed list that XmlSerializer reads and writes, base of the entity collections.
Namespace Collections

    <Serializable()>
    Public Class GenericCollection(Of T)
        Inherits System.Collections.Generic.List(Of T)

        ''' <summary>The collection itself, as the untyped list the subclasses work on.</summary>
        Protected ReadOnly Property List() As IList
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' A subclass that implements ICloneable gives its own copy; any other collection gets a new
        ''' instance of its own type holding the same items.
        ''' </summary>
        Protected Overridable Function CloneableClone() As Object
            If TypeOf Me Is ICloneable Then
                Return DirectCast(Me, ICloneable).Clone()
            End If
            Dim copy As GenericCollection(Of T) = DirectCast(Activator.CreateInstance(Me.GetType()), GenericCollection(Of T))
            copy.AddRange(Me)
            Return copy
        End Function

        Public Function Clone() As Object
            Return CloneableClone()
        End Function

    End Class

End Namespace
