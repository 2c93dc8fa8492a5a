' Represents one demand by number, name and tally classification. It displays as its name, orders
' by number, and clones into a new entity with the same three values.
Namespace Entity

    ''' <summary>
    ''' デマンドを表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DemandEntity
        Implements IComparable, ICloneable

        Private _no As Integer
        Private _name As String
        Private _tallyClassification As TallyClassifications

        ''' <summary>
        ''' 番号を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property No() As Integer
            Get
                Return _no
            End Get
            Set(ByVal value As Integer)
                _no = value
            End Set
        End Property
        ''' <summary>
        ''' 名前を取得または設定します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public Property TallyClassification() As TallyClassifications
            Get
                Return Me._tallyClassification
            End Get
            Set(ByVal value As TallyClassifications)
                Me._tallyClassification = value
            End Set
        End Property

        ''' <summary>
        ''' 初期化します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            Me.New(0, String.Empty)

        End Sub
        ''' <summary>
        ''' Both construction paths set the classification to Tenant, so callers wanting another
        ''' value must set it afterwards, as CloneableClone does.
        ''' </summary>
        Public Sub New(ByVal no As Integer, ByVal name As String)
            Me._tallyClassification = TallyClassifications.Tenant
            Me._no = no
            Me._name = name
        End Sub

        ''' <summary>
        ''' Anything that displays the object through ToString shows the demand's name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function
        ''' <summary>
        ''' オブジェクトのクローンを作成します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shadows Function Clone() As DemandEntity
            Return CType(Me.CloneableClone(), DemandEntity)
        End Function

        Protected Function CloneableClone() As Object Implements System.ICloneable.Clone
            Dim clone As New DemandEntity(Me._no, Me._name)
            With clone
                ' Needed because the constructor above resets the classification to Tenant;
                ' without this line every clone would be Tenant.
                .TallyClassification = Me._tallyClassification
            End With
            Return clone
        End Function

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
            ' Subtraction gives the sign of the ordering: No 7 against No 4 returns 3, so 7 sorts
            ' after 4. A non-DemandEntity argument fails in CType with InvalidCastException, and
            ' Nothing fails when its No is read.
            Return Me.No - CType(obj, DemandEntity).No
        End Function

    End Class

End Namespace
