Imports System.Xml.Serialization

Namespace Entity
    ''' <summary>
    ''' コントローラ情報を格納するクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ControllerModel
        Implements IComparable, IComparable(Of ControllerModel), IEquatable(Of ControllerModel)

#Region " \ Constructors "

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()
        End Sub

#End Region

#Region " \ \ Public Properties "

        ''' <summary>
        ''' コントローラ-のNoを取得または設定する
        ''' </summary>
        ''' <value>Intにコントローラーのの値を設定する。Nullは不可</value>
        ''' <returns>Intのコントローラーの値を返す</returns>
        ''' <remarks></remarks>
        <XmlAttribute()> _
        Public Property No As Integer

        ''' <summary>
        ''' コントローラ-の名称を取得または設定する
        ''' </summary>
        ''' <value>Stringにコントローラーの名称を設定する。Nullは不可</value>
        ''' <returns>Stringのコントローラーの名称を返す</returns>
        ''' <remarks></remarks>
        Public Property Name As String

        ''' <summary>
        ''' コントローラ-の最大接続数を取得または設定する
        ''' </summary>
        ''' <value>Integerに最大接続数を設定する。Nullは不可</value>
        ''' <returns>Integerの最大接続数を返す</returns>
        ''' <remarks></remarks>
        Public Property MaxConnect As Integer

        ''' <summary>
        ''' コントローラ-のイメージを取得または設定する
        ''' </summary>
        ''' <value>Stringにコントローラーのイメージを設定する。Null可</value>
        ''' <returns>Stringのコントローラーのイメージを返す</returns>
        ''' <remarks></remarks>
        Public Property Image As String = String.Empty

        ''' <summary>
        ''' コントローラ-のメタファイルのパスを取得または設定する
        ''' </summary>
        ''' <value>Stringにメタファイルのパスを設定する。Null可</value>
        ''' <returns>Stringのコントローラーのメタファイルのパスを返す</returns>
        ''' <remarks></remarks>
        Public Property Metafile As String = String.Empty

#End Region

#Region " \ Public Funcions "

        ''' <summary>
        ''' Noを比較する
        ''' </summary>
        ''' <param name="obj">比較対象の<see cref="ControllerModel" /></param>
        ''' <returns>
        ''' Int32値、
        ''' this == obj なら 0 を返す
        ''' this > obj なら 正の数を返す
        ''' this &lt; obj なら 負の数を返す
        ''' </returns>
        ''' <remarks></remarks>
        Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
            ' TypeOf is False for Nothing, so a null argument ends up here as ArgumentException
            ' rather than ArgumentNullException.
            If Not TypeOf obj Is ControllerModel Then
                Throw New ArgumentException("obj")
            End If
            Return CompareTo(CType(obj, ControllerModel))
        End Function

        ''' <summary>
        ''' Noを比較する
        ''' </summary>
        ''' <param name="other">比較対象の<see cref="ControllerModel" /></param>
        ''' <returns>
        ''' Int32値、
        ''' this == obj なら 0 を返す
        ''' this > obj なら 正の数を返す
        ''' this &lt; obj なら 負の数を返す
        ''' </returns>
        ''' <remarks></remarks>
        Public Function CompareTo(other As ControllerModel) As Integer _
                Implements IComparable(Of ControllerModel).CompareTo
            ' This typed overload is the only path that raises ArgumentNullException.
            If other Is Nothing Then
                Throw New ArgumentNullException("other")
            End If
            ' Ordering uses No alone, while Equals compares all five properties. Two models with
            ' the same No therefore sort as equal without being Equal.
            Return Me.No.CompareTo(other.No)
        End Function

        ''' <summary>
        ''' 等価比較
        ''' </summary>
        ''' <param name="obj">比較対象</param>
        ''' <returns>true か false</returns>
        ''' <remarks></remarks>
        Public Overloads Overrides Function Equals(obj As Object) As Boolean
            ' Nothing and objects of any other type are never equal to this instance.
            If Not TypeOf obj Is ControllerModel Then
                Return False
            End If
            Return Equals(CType(obj, ControllerModel))
        End Function

        ''' <summary>
        ''' 等価比較
        ''' </summary>
        ''' <param name="other">比較対象</param>
        ''' <returns>true か false</returns>
        ''' <remarks></remarks>
        Public Overloads Function Equals(other As ControllerModel) As Boolean _
                Implements IEquatable(Of ControllerModel).Equals
            If other Is Nothing Then
                Return False
            End If
            ' And is used rather than AndAlso, so every comparison runs even after one has failed.
            ' Keep this property list in step with GetHashCode.
            Return Me.No.Equals(other.No) And String.Equals(Me.Name, other.Name) _
                And Me.MaxConnect.Equals(other.MaxConnect) And String.Equals(Me.Image, other.Image) _
                And String.Equals(Me.Metafile, other.Metafile)
        End Function

        ''' <summary>
        ''' ハッシュコードを取得する
        ''' </summary>
        ''' <returns>整数</returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHashCode() As Integer
            ' XORs the hashes of exactly the properties Equals compares, so equal models always
            ' hash alike.
            Return Me.No.GetHashCode() Xor If(Me.Name, "").GetHashCode() Xor Me.MaxConnect.GetHashCode _
                        Xor If(Me.Image, "").GetHashCode() Xor If(Me.Metafile, "").GetHashCode()
        End Function

        ''' <summary>
        ''' == 演算子のオーバーロード
        ''' </summary>
        ''' <param name="x">比較対象</param>
        ''' <param name="y">比較対象</param>
        ''' <returns>true か false</returns>
        ''' <remarks></remarks>
        Public Shared Operator =(x As ControllerModel, y As ControllerModel) As Boolean
            ' Nothing is handled on either side. Two Nothing operands are equal, and Nothing never
            ' equals an instance.
            If Object.ReferenceEquals(x, Nothing) Then
                Return Object.ReferenceEquals(y, Nothing)
            End If
            Return x.Equals(y)
        End Operator

        ''' <summary>
        ''' != 演算子のオーバーロード
        ''' </summary>
        ''' <param name="x">比較対象</param>
        ''' <param name="y">比較対象</param>
        ''' <returns>true か false</returns>
        ''' <remarks></remarks>
        Public Shared Operator <>(x As ControllerModel, y As ControllerModel) As Boolean
            ' Defined through = so the two operators can never disagree.
            Return Not (x = y)
        End Operator

#End Region

    End Class
End Namespace
