' Holds a four-part policy version (major.minor.build.revision) that is loaded from a DataRow and
' then advanced in place. UpdateVersionFields should run first, because otherwise every part
' starts at zero. MajorChange bumps the major part and resets the others. MinorChange advances the
' revision with decimal-style carry: revision, build and minor each wrap to 0 past 9 and carry
' into the next part up, while major has no cap.
Option Strict On
Option Explicit On 


Public Class PolicyVersion

    Private _policyMajor As Integer
    Private _policyMinor As Integer
    Private _policyBuild As Integer
    Private _policyRevision As Integer

    Public Shared ModeOn As Boolean

#Region "Properties"

    Public ReadOnly Property PolicyMajor() As Integer
        Get
            Return _policyMajor
        End Get
    End Property

    Public ReadOnly Property PolicyMinor() As Integer
        Get
            Return _policyMinor
        End Get
    End Property

    Public ReadOnly Property PolicyBuild() As Integer
        Get
            Return _policyBuild
        End Get
    End Property

    Public ReadOnly Property PolicyRevision() As Integer
        Get
            Return _policyRevision
        End Get
    End Property


#End Region

#Region "Public Sub & Functions"

    Public Sub MajorChange()

        _policyMajor = _policyMajor + 1
        _policyMinor = 0
        _policyBuild = 0
        _policyRevision = 0

    End Sub

    Public Sub MinorChange()
        'Increment Revision
        IncrementRevision()
    End Sub

#End Region

#Region "Private Sub & Functions"

    Private Sub IncrementRevision()

        ' Any value of 9 or more wraps to 0 and carries, so a loaded revision of 12 becomes 0 and
        ' build rises by one.
        If _policyRevision < 9 Then
            _policyRevision = _policyRevision + 1
        Else
            _policyRevision = 0
            IncrementBuild()
        End If

    End Sub

    Private Sub IncrementBuild()

        If _policyBuild < 9 Then
            _policyBuild = _policyBuild + 1
        Else
            _policyBuild = 0
            IncrementMinor()
        End If

    End Sub

    Private Sub IncrementMinor()

        If _policyMinor < 9 Then
            _policyMinor = _policyMinor + 1
        Else
            _policyMinor = 0
            IncrementMajor()
        End If

    End Sub

    Private Sub IncrementMajor()

        _policyMajor = _policyMajor + 1

    End Sub

    ''' <summary>
    ''' Each of the four columns must exist in the row, or the indexer throws, and any non-null
    ''' value must convert with CInt.
    ''' </summary>
    Public Sub UpdateVersionFields(dataRow1 As DataRow)

        'PM version 4.0, June 20, 2006
        'Upgrade PM version to remove DevExpress
        'databinding of TerGear GRID
        If IsDBNull(dataRow1("PolicyMajor")) Then
            ' A null major defaults to 1 rather than 0, so an all-null row loads as 1.0.0.0.
            _policyMajor = 1
        Else
            _policyMajor = CInt(dataRow1("PolicyMajor"))
        End If

        If IsDBNull(dataRow1("PolicyMinor")) Then
            _policyMinor = 0
        Else
            _policyMinor = CInt(dataRow1("PolicyMinor"))
        End If

        If IsDBNull(dataRow1("PolicyBuild")) Then
            _policyBuild = 0
        Else
            _policyBuild = CInt(dataRow1("PolicyBuild"))
        End If

        If IsDBNull(dataRow1("PolicyRevision")) Then
            _policyRevision = 0
        Else
            _policyRevision = CInt(dataRow1("PolicyRevision"))
        End If

    End Sub

#End Region
End Class
