''' <summary>
''' Holds one license record as plain strings. The constructor calls Reset, so every field starts as
''' an empty string, and the properties read and write the backing fields with no checks or
''' conversion. GetLicenseValues in mainModule fills an instance from the license table, and
''' VerifyLicenseNew reads only its License value.
''' </summary>
Public Class clsLicensesValues

    Private mLicense As String
    Private mLicenseLength As String
    Private mValid As String
    Private mNL As String
    Private mNLL As String
    Private mNLCK As String
    Private mFC As String
    Private mFCL As String
    Private mLT As String

    ''' <summary>
    ''' Calling Reset here means a new instance never holds Nothing, so callers such as
    ''' VerifyLicenseNew can call Trim on License even when no license row was found.
    ''' </summary>
    Public Sub New()
        Reset()
    End Sub

    ''' <summary>
    ''' Sets every backing field back to an empty string, so one instance can be cleared and reused;
    ''' the order of the assignments does not matter.
    ''' </summary>
    Public Sub Reset()
        mLicense = ""
        mLicenseLength = ""
        mValid = ""
        mNL = ""
        mNLL = ""
        mFC = ""
        mFCL = ""
        mLT = ""
        mNLCK = ""
    End Sub

#Region "Getters && Setters"

    ''' <summary>
    ''' Every setter stores the value exactly as given, Nothing included, so assigning Nothing would
    ''' bring back the null case that Reset avoids.
    ''' </summary>
    Public Property License As String
        Get
            Return mLicense
        End Get
        Set(value As String)
            mLicense = value
        End Set
    End Property

    Public Property LicenseLength As String
        Get
            Return mLicenseLength
        End Get
        Set(value As String)
            mLicenseLength = value
        End Set
    End Property

    Public Property Valid As String
        Get
            Return mValid
        End Get
        Set(value As String)
            mValid = value
        End Set
    End Property

    Public Property NL As String
        Get
            Return mNL
        End Get
        Set(value As String)
            mNL = value
        End Set
    End Property
    Public Property NLL As String
        Get
            Return mNLL
        End Get
        Set(value As String)
            mNLL = value

        End Set
    End Property
    Public Property NLCK As String
        Get
            Return mNLCK
        End Get
        Set(value As String)
            mNLCK = value
        End Set
    End Property

    Public Property FC As String
        Get
            Return mFC
        End Get
        Set(value As String)
            mFC = value
        End Set
    End Property
    Public Property FCL As String
        Get
            Return mFCL
        End Get
        Set(value As String)
            mFCL = value
        End Set
    End Property
    Public Property LT As String
        Get
            Return mLT
        End Get
        Set(value As String)
            mLT = value
        End Set
    End Property

#End Region

End Class
