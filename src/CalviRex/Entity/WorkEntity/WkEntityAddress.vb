' Holds fourteen string fields for an address work record, each behind an overridable get/set
' property with no validation, and gives the type value equality. GetHashCode and the typed Equals
' read the private backing fields directly, not the properties, so a subclass that overrides a
' property does not change how instances hash or compare. Equals(Object) accepts only the exact
' type and then hands over to the typed Equals, which compares the fields one at a time. The
' fields stay settable, so an instance held as a dictionary key or set member must not be changed
' while stored, or later lookups will miss it.
Namespace CalviRex.Entity.WorkEntity

Public Class WkEntityAddress

    Public Overridable Property Zip() As String
        Get
            Return _zip
        End Get
        Set(ByVal value As String)
            _zip = value
        End Set
    End Property
    Private _zip As String

    Public Overridable Property Zip5() As String
        Get
            Return _zip5
        End Get
        Set(ByVal value As String)
            _zip5 = value
        End Set
    End Property
    Private _zip5 As String

    Public Overridable Property Zip7() As String
        Get
            Return _zip7
        End Get
        Set(ByVal value As String)
            _zip7 = value
        End Set
    End Property
    Private _zip7 As String

    Public Overridable Property Ken() As String
        Get
            Return _ken
        End Get
        Set(ByVal value As String)
            _ken = value
        End Set
    End Property
    Private _ken As String

    Public Overridable Property Cty1() As String
        Get
            Return _cty1
        End Get
        Set(ByVal value As String)
            _cty1 = value
        End Set
    End Property
    Private _cty1 As String

    Public Overridable Property Cty2() As String
        Get
            Return _cty2
        End Get
        Set(ByVal value As String)
            _cty2 = value
        End Set
    End Property
    Private _cty2 As String

    Public Overridable Property Twn() As String
        Get
            Return _twn
        End Get
        Set(ByVal value As String)
            _twn = value
        End Set
    End Property
    Private _twn As String

    Public Overridable Property TwnExt() As String
        Get
            Return _twnExt
        End Get
        Set(ByVal value As String)
            _twnExt = value
        End Set
    End Property
    Private _twnExt As String

    Public Overridable Property KenK() As String
        Get
            Return _kenK
        End Get
        Set(ByVal value As String)
            _kenK = value
        End Set
    End Property
    Private _kenK As String

    Public Overridable Property Cty1K() As String
        Get
            Return _cty1K
        End Get
        Set(ByVal value As String)
            _cty1K = value
        End Set
    End Property
    Private _cty1K As String

    Public Overridable Property Cty2K() As String
        Get
            Return _cty2K
        End Get
        Set(ByVal value As String)
            _cty2K = value
        End Set
    End Property
    Private _cty2K As String

    Public Overridable Property TwnK() As String
        Get
            Return _twnK
        End Get
        Set(ByVal value As String)
            _twnK = value
        End Set
    End Property
    Private _twnK As String

    Public Overridable Property TwnExtK() As String
        Get
            Return _twnExtK
        End Get
        Set(ByVal value As String)
            _twnExtK = value
        End Set
    End Property
    Private _twnExtK As String

    Public Overridable Property CmpName() As String
        Get
            Return _cmpName
        End Get
        Set(ByVal value As String)
            _cmpName = value
        End Set
    End Property
    Private _cmpName As String

#Region "IEquatable<WkEntityAddress> メンバ"

    ''' <summary>
    ''' Starts from 0 and XORs in the hash of each field that is not Nothing, so an instance with
    ''' every field Nothing hashes to 0. XOR ignores order and cancels pairs: with Zip = "A" and
    ''' Zip7 = "A" and all else Nothing, the result is 0, the same as an empty instance. Equal
    ''' instances still always hash alike, because Equals requires every field to match.
    ''' </summary>
    Public Overrides Function GetHashCode() As Integer

        Dim hashCode As Integer = 0

        ' Nothing is skipped because calling GetHashCode on Nothing would throw a
        ' NullReferenceException.
        If Not _zip Is Nothing Then
            hashCode = hashCode Xor _zip.GetHashCode()
        End If
        If Not _zip5 Is Nothing Then
            hashCode = hashCode Xor _zip5.GetHashCode()
        End If
        If Not _zip7 Is Nothing Then
            hashCode = hashCode Xor _zip7.GetHashCode()
        End If
        If Not _ken Is Nothing Then
            hashCode = hashCode Xor _ken.GetHashCode()
        End If
        If Not _cty1 Is Nothing Then
            hashCode = hashCode Xor _cty1.GetHashCode()
        End If
        If Not _cty2 Is Nothing Then
            hashCode = hashCode Xor _cty2.GetHashCode()
        End If
        If Not _twn Is Nothing Then
            hashCode = hashCode Xor _twn.GetHashCode()
        End If
        If Not _twnExt Is Nothing Then
            hashCode = hashCode Xor _twnExt.GetHashCode()
        End If
        If Not _kenK Is Nothing Then
            hashCode = hashCode Xor _kenK.GetHashCode()
        End If
        If Not _cty1K Is Nothing Then
            hashCode = hashCode Xor _cty1K.GetHashCode()
        End If
        If Not _cty2K Is Nothing Then
            hashCode = hashCode Xor _cty2K.GetHashCode()
        End If
        If Not _twnK Is Nothing Then
            hashCode = hashCode Xor _twnK.GetHashCode()
        End If
        If Not _twnExtK Is Nothing Then
            hashCode = hashCode Xor _twnExtK.GetHashCode()
        End If
        If Not _cmpName Is Nothing Then
            hashCode = hashCode Xor _cmpName.GetHashCode()
        End If

        Return hashCode

    End Function

    ''' <summary>
    ''' Returns False for Nothing and True for the same reference. It also returns False when the
    ''' runtime type is not exactly WkEntityAddress. As a result, a subclass instance never compares
    ''' equal through this overload unless it is the same reference, even when every field matches.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean

        If Object.ReferenceEquals(Nothing, obj) Then
            Return False
        End If

        If Object.ReferenceEquals(Me, obj) Then
            Return True
        End If

        If Not Object.Equals(obj.GetType(), GetType(WkEntityAddress)) Then
            Return False
        End If

        ' The cast cannot fail after the exact-type check above. The field comparison itself lives
        ' in the typed overload.
        Return Equals(CType(obj, WkEntityAddress))

    End Function

    ''' <summary>
    ''' Uses Object.Equals on each pair of fields, which treats two Nothing values as equal and
    ''' otherwise uses String's ordinal, case-sensitive Equals. It returns False at the first pair
    ''' that differs. This overload does not check the runtime type, so a subclass instance passed
    ''' here is judged by its fields alone.
    ''' </summary>
    Public Overloads Function Equals(ByVal other As WkEntityAddress) As Boolean

        If Object.ReferenceEquals(Nothing, other) Then
            Return False
        End If

        If Object.ReferenceEquals(Me, other) Then
            Return True
        End If

        ' Nothing and an empty string differ here: one instance with Zip = Nothing and another
        ' with Zip = "" return False at this first test.
        If Not Object.Equals(other._zip, _zip) Then
            Return False
        End If
        If Not Object.Equals(other._zip5, _zip5) Then
            Return False
        End If
        If Not Object.Equals(other._zip7, _zip7) Then
            Return False
        End If
        If Not Object.Equals(other._ken, _ken) Then
            Return False
        End If
        If Not Object.Equals(other._cty1, _cty1) Then
            Return False
        End If
        If Not Object.Equals(other._cty2, _cty2) Then
            Return False
        End If
        If Not Object.Equals(other._twn, _twn) Then
            Return False
        End If
        If Not Object.Equals(other._twnExt, _twnExt) Then
            Return False
        End If
        If Not Object.Equals(other._kenK, _kenK) Then
            Return False
        End If
        If Not Object.Equals(other._cty1K, _cty1K) Then
            Return False
        End If
        If Not Object.Equals(other._cty2K, _cty2K) Then
            Return False
        End If
        If Not Object.Equals(other._twnK, _twnK) Then
            Return False
        End If
        If Not Object.Equals(other._twnExtK, _twnExtK) Then
            Return False
        End If
        If Not Object.Equals(other._cmpName, _cmpName) Then
            Return False
        End If

        Return True

    End Function

#End Region


End Class
End Namespace
