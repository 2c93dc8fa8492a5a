' Describes one outdoor capacity entry for XML serialization: ratings, heater values, refrigerant
' figures and a list of combined model names. Two values are derived rather than stored. The
' crankcase heater capacity scales the summed heaters by the number of combined models, and the
' management number is picked from the unit type. Clone builds an independent copy with a fresh
' CombinedModel list. Entries sort by No, while Equals, GetHashCode and the = and <> operators
' share one set of properties.
Imports System
Imports System.ComponentModel
Imports System.Xml.Serialization


Namespace Entity

    Public Class OutdoorCapacity
        Implements ICloneable
        Implements IComparable, IComparable(Of OutdoorCapacity)
        Implements IEquatable(Of OutdoorCapacity)

#Region " publicフィールド "

        <XmlAttribute()> Public Property No() As Integer

        <XmlAttribute()> Public Property UnitType() As UnitTypes = UnitTypes.None

        Public Property Name() As String = String.Empty

        Public Property HorsePower() As Double

        Public Property CoolingCapacity() As Double

        Public Property HeatingCapacity() As Double

        Public Property MaxConnection() As Integer

        ''' <summary>
        ''' The list is created empty with the object, so UnitCount and CrankcaseHeaterCapacity are
        ''' 0 until names are added. If the list is set to Nothing, UnitCount falls back to 1.
        ''' </summary>
        Public Property CombinedModel() As New List(Of String)

        Public Property Heater1() As Double

        Public Property Heater2() As Double

        Public Property Heater3() As Double

        Private _crankcaseHeaterNo As Integer = 1
        Public Property CrankcaseHeaterNo() As Integer
            Get
                Return Me._crankcaseHeaterNo
            End Get
            Set(ByVal value As Integer)
                ' Accepts only 0 to 3: 0 and 3 pass, while -1 or 4 throws ArgumentException and
                ' leaves the old value, which starts at 1.
                If value < 0 OrElse 3 < value Then
                    Throw New ArgumentException
                End If
                Me._crankcaseHeaterNo = value
            End Set
        End Property

        Public ReadOnly Property CrankcaseHeaterCapacity() As Double
            Get
                ' Sum of the three heaters times UnitCount: heaters 1.0, 0.5 and 0 with two
                ' combined model names give 1.5 x 2 = 3.0.
                Return (Me.Heater1 + Me.Heater2 + Me.Heater3) * Me.UnitCount
            End Get
        End Property

        Public ReadOnly Property UnitCount() As Integer
            Get
                ' Counts the combined model names; a Nothing list counts as one unit and an empty
                ' list as zero.
                Return If(Me.CombinedModel Is Nothing, 1, Me.CombinedModel.Count)
            End Get
        End Property

        Public Property RefrigerantCompensation() As Double

        Public Property RefrigerantCoefficient() As Double

        Public Property EquationType() As EquationTypes

        Public ReadOnly Property ManagementNo() As Integer
            Get
                ' 65535 is the result for any unit type not matched below.
                Dim result As Integer = 65535

                ' Matches the exact UnitType value, not single flags within it. A value equal to
                ' one of the four listed types yields &HF02.
                Select Case Me.UnitType
                    Case UnitTypes.MiniSMMS, _
                         UnitTypes.SMMS, _
                         UnitTypes.SHRM, _
                         UnitTypes.SMMSI

                        result = &HF02

                    ' Each value here, such as MiniSMMS Or SMMS or DI_SDI alone, returns 65535,
                    ' the same as an unmatched value. A combined type gets &HF02 only if it equals
                    ' one of the four single values.
                    Case UnitTypes.MiniSMMS Or UnitTypes.SMMS, _
                         UnitTypes.MiniSMMS Or UnitTypes.SHRM, _
                         UnitTypes.MiniSMMS Or UnitTypes.SMMS Or UnitTypes.SHRM, _
                         UnitTypes.DI_SDI, _
                         UnitTypes.MiniSMMS Or UnitTypes.DI_SDI, _
                         UnitTypes.SMMS Or UnitTypes.DI_SDI, _
                         UnitTypes.MiniSMMS Or UnitTypes.SMMS Or UnitTypes.DI_SDI, _
                         UnitTypes.SHRM Or UnitTypes.DI_SDI, _
                         UnitTypes.MiniSMMS Or UnitTypes.SHRM Or UnitTypes.DI_SDI, _
                         UnitTypes.SMMS Or UnitTypes.SHRM Or UnitTypes.DI_SDI, _
                         UnitTypes.MiniSMMS Or UnitTypes.SMMS Or UnitTypes.SHRM Or UnitTypes.DI_SDI

                        result = 65535

                End Select

                Return result
            End Get
        End Property

        Public Property Image() As String = String.Empty

        Public Property Metafile() As String = String.Empty

        Public Property SetLevel() As Integer

#End Region

#Region " Overrides "

        Public Overrides Function ToString() As String
            ' Returns Name, so anything that converts the entry with ToString shows the model
            ' name.
            Return Me.Name
        End Function

#End Region

#Region " Clone "

        Public Function Clone() As OutdoorCapacity
            ' Typed wrapper over the ICloneable implementation, so callers need no cast.
            Return DirectCast(Me.CloneableClone, OutdoorCapacity)
        End Function

        Private Function CloneableClone() As Object Implements ICloneable.Clone

            ' Each property is copied one by one into the new object. Its own CombinedModel list
            ' receives the names, so adding to or removing from either list later leaves the other
            ' unchanged.
            Dim clone As New OutdoorCapacity
            With clone
                .No = Me.No
                .UnitType = Me.UnitType
                .Name = Me.Name

                .HorsePower = Me.HorsePower
                .CoolingCapacity = Me.CoolingCapacity
                .HeatingCapacity = Me.HeatingCapacity

                .MaxConnection = Me.MaxConnection

                ' AddRange copies the names into the clone's fresh list; if this instance's list
                ' was set to Nothing, AddRange throws ArgumentNullException.
                clone.CombinedModel.AddRange(Me.CombinedModel)

                .Heater1 = Me.Heater1
                .Heater2 = Me.Heater2
                .Heater3 = Me.Heater3

                ' This passes through the setter's 0 to 3 check, which a value taken from this
                ' instance already meets.
                .CrankcaseHeaterNo = Me.CrankcaseHeaterNo

                .RefrigerantCompensation = Me.RefrigerantCompensation
                .RefrigerantCoefficient = Me.RefrigerantCoefficient
                .EquationType = Me.EquationType

                .Image = Me.Image()
                .Metafile = Me.Metafile()

                .SetLevel = Me.SetLevel
            End With

            Return clone

        End Function

#End Region

#Region " IComparable(Of OutdoorCapacity) "

        Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo

            If (TypeOf obj Is OutdoorCapacity) = False Then
                Throw New System.ArgumentException("obj")
            End If

            Return Me.CompareTo(DirectCast(obj, OutdoorCapacity))

        End Function

        Public Function CompareTo(ByVal other As OutdoorCapacity) As Integer Implements IComparable(Of OutdoorCapacity).CompareTo

            If other Is Nothing Then
                Throw New System.ArgumentNullException("other")
            End If

            ' Int32.CompareTo gives a negative, zero or positive result from No alone, so entries
            ' with the same No sort as equal even when other properties differ.
            Return Me.No.CompareTo(other.No)

        End Function

#End Region

#Region " IEquatable(Of OutdoorCapacity) "

        Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

            If (TypeOf obj Is OutdoorCapacity) = False Then
                Return False
            End If

            Return Me.Equals(DirectCast(obj, OutdoorCapacity))

        End Function

        Public Overloads Function Equals(ByVal other As OutdoorCapacity) As Boolean Implements IEquatable(Of OutdoorCapacity).Equals

            If other Is Nothing Then
                Return False
            End If

            ' And evaluates every term. CombinedModel is compared element by element in order, so
            ' the same names in a different order are unequal.
            Return Me.No.Equals(other.No) _
                         And Me.UnitType.Equals(other.UnitType) _
                         And Me.Name.Equals(other.Name) _
                         And Me.HorsePower.Equals(other.HorsePower) _
                         And Me.CoolingCapacity.Equals(other.CoolingCapacity) _
                         And Me.HeatingCapacity.Equals(other.HeatingCapacity) _
                         And Me.MaxConnection.Equals(other.MaxConnection) _
                         And Me.CombinedModel.SequenceEqual(other.CombinedModel) _
                         And Me.Heater1.Equals(other.Heater1) _
                         And Me.Heater2.Equals(other.Heater2) _
                         And Me.Heater3.Equals(other.Heater3) _
                         And Me.RefrigerantCompensation.Equals(other.RefrigerantCompensation) _
                         And Me.EquationType.Equals(other.EquationType) _
                         And Me.Image.Equals(other.Image) _
                         And Me.Metafile.Equals(other.Metafile) _
                         And Me.SetLevel.Equals(other.SetLevel)

        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Xor over the fields Equals uses, with CombinedModel reduced to its Count, so objects
            ' that Equals treats as equal share a hash.
            Return Me.No.GetHashCode() Xor _
                     Me.UnitType.GetHashCode() Xor _
                     Me.Name.GetHashCode() Xor _
                     Me.HorsePower.GetHashCode() Xor _
                     Me.CoolingCapacity.GetHashCode() Xor _
                     Me.HeatingCapacity.GetHashCode() Xor _
                     Me.MaxConnection.GetHashCode() Xor _
                     CombinedModel.Count.GetHashCode() Xor _
                     Me.Heater1.GetHashCode() Xor _
                     Me.Heater2.GetHashCode() Xor _
                     Me.Heater3.GetHashCode() Xor _
                     Me.RefrigerantCompensation.GetHashCode() Xor _
                     Me.EquationType.GetHashCode() Xor _
                     Me.Image.GetHashCode() Xor _
                     Me.Metafile.GetHashCode() Xor _
                     Me.SetLevel.GetHashCode()
        End Function

        Public Overloads Shared Operator =(ByVal x As OutdoorCapacity, ByVal y As OutdoorCapacity) As Boolean
            ' Nothing on the left is handled before Equals is called; Nothing = Nothing is True,
            ' and object = Nothing is False.
            If x Is Nothing Then
                Return y Is Nothing
            End If
            Return x.Equals(y)
        End Operator

        Public Overloads Shared Operator <>(ByVal x As OutdoorCapacity, ByVal y As OutdoorCapacity) As Boolean
            Return (x = y) = False
        End Operator

#End Region

    End Class

End Namespace
