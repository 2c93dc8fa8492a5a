' Stand-in for PSC.Framework.AbstractEntity (the maker's framework, not to be had): base of the
' library's entities; a subclass copies itself through ShallowClone and may replace Clone.
Public MustInherit Class AbstractEntity

    ''' <summary>A member-by-member copy of this entity: fields that hold objects share them.</summary>
    Public Function ShallowClone() As Object
        Return Me.MemberwiseClone()
    End Function

    Public Overridable Function Clone() As Object
        Return ShallowClone()
    End Function

End Class
