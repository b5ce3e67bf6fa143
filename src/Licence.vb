' Reads, decrypts and checks a plugin licence key against the current user, library and domain.
' The constructor first tries the .lic file, which replaces the key passed in and copies key,
' email and company into My.Settings. IsValidKey then calls ValidateLicenceDetails, which asks
' DecryptKey to turn the key into XML fields and compares each field with the caller's values.
' IsTrial and MaxActiveUsers are only filled by that decryption, so read them after a validation
' call.
Imports System.IO
Imports AuthorIT.API
Imports System.Xml.XPath
Imports System.Xml.Linq


Public Class Licence

    ''' <summary>
    ''' Passed to Crypt as the pass key when the stored key string is decrypted.
    ''' </summary>
    Public LIC_PASSKEY = "LICENCE_PASSKEY_PLACEHOLDER"

    Private m_KeyEncrypted As String
    Private m_LicenceFileFolder As String

    Private m_AppID As String
    Private m_CompanyName As String
    Private m_Email As String
    Private m_ExpiryDate As DateTime
    Private m_HardExpiryDate As Boolean
    Private m_MaxUsers As Integer
    Private m_IsTrial As Boolean
    Private m_DomainName As String
    Private m_ValidLibraries As List(Of String)

    ''' <summary>
    ''' If the licence file is missing or unreadable, the EncryptedKey argument stays as the key;
    ''' the load result is not checked here.
    ''' </summary>
    Public Sub New(ByVal EncryptedKey As String, ByVal LicenceFileFolder As String)
        m_KeyEncrypted = EncryptedKey
        m_LicenceFileFolder = LicenceFileFolder
        LoadKeyFromFile()
    End Sub

    ''' <summary>
    ''' The encrypted key string stored in the settings file.  
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property KeyEncrypted() As String
        Get
            Return m_KeyEncrypted
        End Get
        Set(ByVal Value As String)
            m_KeyEncrypted = Value
        End Set
    End Property

    ''' <summary>
    ''' Return true if licence key grants a trial licence, false if licenced for live use
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property IsTrial As Boolean
        Get
            ' Stays False until a validation call has decrypted the key, because only DecryptKey
            ' sets it.
            Return m_IsTrial
        End Get
    End Property

    ''' <summary>
    ''' Contains the heighest number of users that should be using the plugin at the same time
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MaxActiveUsers As Integer
        Get
            ' Reads 0 until a validation call has decrypted the key.
            Return m_MaxUsers
        End Get
    End Property

    ''' <summary>
    ''' Returns False on any failure, such as bad ciphertext, text that is not XML, or a missing or
    ''' malformed element, and logs the exception message. The fields may then be left partly set
    ''' from this attempt or an earlier one.
    ''' </summary>
    Private Function DecryptKey() As Boolean

        Dim RetVal As Boolean

        Try


            Dim c As New Crypt(LIC_PASSKEY)
            Dim ClearText As String
            ClearText = c.DecryptData(m_KeyEncrypted)

            Dim fldElements As IEnumerable(Of XElement)
            Dim fldElements2 As IEnumerable(Of XElement)
            Dim XFullDoc As New XDocument

            XFullDoc = XDocument.Parse(ClearText)
            ' Calling DescendantsAndSelf on all descendants of the Licence root lets each named
            ' element match at any depth, and First() takes the first match. A missing element
            ' throws and is caught below.
            fldElements = XFullDoc.Element("Licence").Descendants

            m_AppID = fldElements.DescendantsAndSelf("GUID").First()
            m_CompanyName = fldElements.DescendantsAndSelf("Company").First()
            m_Email = fldElements.DescendantsAndSelf("RegisteredEmail").First()
            m_ExpiryDate = fldElements.DescendantsAndSelf("ExpiryDate").First()
            m_MaxUsers = fldElements.DescendantsAndSelf("MaxUsers").First()
            m_IsTrial = fldElements.DescendantsAndSelf("Trial").First()
            m_DomainName = fldElements.DescendantsAndSelf("Domain").First()
            m_HardExpiryDate = fldElements.DescendantsAndSelf("HasHardExpiryDate").First()
            ' Collects Library elements under any ValidLibraries element. An empty result means no
            ' library restriction, as the check in ValidateLicenceDetails shows.
            fldElements2 = fldElements.DescendantsAndSelf("ValidLibraries").Descendants("Library")

            ' Built as a new list on each decrypt, so repeated validations do not add library
            ' names twice.
            m_ValidLibraries = New List(Of String)
            For Each [lib] As XElement In fldElements2
                m_ValidLibraries.Add([lib].Value)
            Next

            RetVal = True
        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: Error getting licence: " & ex.Message)
            RetVal = False
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Validates the registration key using details of the user.  
    ''' </summary>
    ''' <param name="CompanyName"></param>
    ''' <param name="LibraryName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValidKey(ByVal CompanyName As String, ByVal LibraryName As String, ByVal NumberActiveUsers As Integer) As Boolean

        Dim RetVal As Boolean
        ' Case does not matter here, because the domain comparison lowercases both sides.
        Dim DomainName As String = UCase(Environment.UserDomainName)
        ' Key and email come from My.Settings, which LoadKeyFromFile may have filled from the .lic
        ' file.
        RetVal = ValidateLicenceDetails(My.Settings.Key, CompanyName, My.Settings.RegisteredEmail, DomainName, sysvars.APP_ID, LibraryName, NumberActiveUsers)
        Return RetVal

    End Function

    ''' <summary>
    ''' Validate the information provided against licence file
    ''' </summary>
    ''' <param name="Key"></param>
    ''' <param name="Email"></param>
    ''' <param name="CompanyName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidateLicenceDetails(ByVal Key As String, ByVal CompanyName As String, ByVal Email As String, ByVal DomainName As String, ByVal AppID As String, ByVal LibraryName As String, ByVal NumberActiveUsers As Integer) As Boolean

        Dim RetVal As Boolean = True

        Dim CompanyNameLower As String

        ' Commas are removed and case is lowered, so "Acme, Ltd" becomes "acme ltd". The licence
        ' company is only lowercased, so a stored name with a comma never matches.
        CompanyNameLower = LCase(Replace(CompanyName, ",", ""))
        ' The library list uses a case-sensitive Contains, so library names in the licence must be
        ' stored lowercase and without commas to match.
        LibraryName = LCase(Replace(LibraryName, ",", ""))

        ' The checks below do not stop at the first failure. RetVal only ever goes to False, so
        ' every failing reason is logged in one pass.
        If Not DecryptKey() Then
            RetVal = False
            Logs.WriteLogDebug(1, "ERROR: Invalid licence. Error decrypting licence key. ")
        Else
            Logs.WriteLogDebug(1, "Licence Details:")
            Logs.WriteLogDebug(1, "    Trial: " & m_IsTrial)
            Logs.WriteLogDebug(1, "    Licence Expires: " & m_ExpiryDate)
            Logs.WriteLogDebug(1, "    Hard Expiry Date?: " & m_HardExpiryDate)
            Logs.WriteLogDebug(1, "    Email: " & m_Email)
            Logs.WriteLogDebug(1, "    Max Number of Users: " & m_MaxUsers)
            Logs.WriteLogDebug(1, "    Domain Name: " & m_DomainName)
            Logs.WriteLogDebug(1, "    Valid Libraries (" & (m_ValidLibraries.Count) & "):")
            For Each item As String In m_ValidLibraries
                Logs.WriteLogDebug(1, "        " & item)
            Next
            Logs.WriteLogDebug(1, "    Company Name: " & m_CompanyName)

            Logs.WriteLogDebug(1, "Validating licence aginst these details:")
            Logs.WriteLogDebug(1, "    Domain: " & DomainName)
            Logs.WriteLogDebug(1, "    Library Name: " & LibraryName)
            Logs.WriteLogDebug(1, "    Email: " & Email)
            Logs.WriteLogDebug(1, "    Company Name: " & CompanyNameLower)
            Logs.WriteLogDebug(1, "    Active Users: " & NumberActiveUsers)

            ' An empty licence domain allows any domain.
            If m_DomainName <> "" AndAlso LCase(m_DomainName) <> LCase(DomainName) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid licence. Invalid Domain Name. ")
                RetVal = False
            End If

            ' Skipped when the licence has no company or is a trial.
            If m_CompanyName <> "" AndAlso (LCase(m_CompanyName) <> CompanyNameLower And Not m_IsTrial) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid licence. Invalid Company Name. ")
                RetVal = False
            End If

            If m_ValidLibraries.Count > 0 Then
                If Not m_ValidLibraries.Contains(LibraryName) Then
                    Logs.WriteLogDebug(1, "ERROR: Invalid licence. Invalid Library Name. ")
                    RetVal = False
                End If
            End If

            ' Compared without regard to case, and unlike domain and company, an empty value is
            ' not treated as "any".
            If LCase(m_Email) <> LCase(Email) Then
                Logs.WriteLogDebug(1, "ERROR: Invalid licence. Invalid Email Address. ")
                RetVal = False
            End If

            ' Exact, case-sensitive comparison with the application's own ID.
            If m_AppID <> AppID Then
                Logs.WriteLogDebug(1, "ERROR: Invalid licence. Licence not valid for this application. ")
                RetVal = False
            End If

            ' A trial licence expires at the current time whether or not it has a hard expiry.
            If m_IsTrial And m_ExpiryDate < DateTime.Now Then
                Logs.WriteLogDebug(1, "ERROR: Invalid licence. Trial Licence has expired.")
                RetVal = False
            End If

            ' With a hard expiry the licence stops at its date. Otherwise the date limits which
            ' builds it covers: a build dated after the expiry is rejected, while an older build
            ' keeps working past that date.
            If m_HardExpiryDate Then
                'Licence has to be renewed after each build expiration date
                If m_ExpiryDate < DateTime.Now Then
                    Logs.WriteLogDebug(1, "ERROR: Invalid licence. Licence has expired (hard expiry date).")
                    RetVal = False
                End If
            Else
                If m_ExpiryDate < CommonSysVars.BUILD_DATE Then
                    Logs.WriteLogDebug(1, "ERROR: Invalid licence. Licence not valid for this build date: " & CommonSysVars.BUILD_DATE)
                    RetVal = False
                End If
            End If

            ' Equal counts pass. With MaxUsers 5, five active users are allowed and six fail.
            If NumberActiveUsers > m_MaxUsers Then
                Logs.WriteLogDebug(1, "ERROR: Maximum number of active users exceeded for licence.")
                ' Only this failure also shows a message box, so the user sees it as well as the
                ' log.
                MsgBox("ERROR: Maximum number of active users exceeded for licence.", MsgBoxStyle.Exclamation, sysvars.APP_NAME)
                RetVal = False
            End If

            If m_IsTrial Then
                Logs.WriteLogDebug(1, "*** TRIAL VERSION ***")
            End If


            If RetVal Then
                Logs.WriteLogDebug(1, "Licence is OK.")
            Else
                Logs.WriteLogDebug(1, "ERROR: Licence is not valid.")
            End If
        End If
        Return RetVal

    End Function

    ''' <summary>
    ''' Load the licence key from the licence file and store it in the settings.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoadKeyFromFile() As Boolean

        Dim RetVal As Boolean = True

        Dim FileNameAndPath As String

        Try

            Dim LicenceFileName As String = sysvars.APP_SHORT_NAME & ".lic"

            Logs.WriteLogDebug(2, "Licence File Name: " & LicenceFileName)

            ' The backslash is always added, so a folder given with a trailing backslash yields a
            ' double separator.
            FileNameAndPath = m_LicenceFileFolder & "\" & LicenceFileName
            Logs.WriteLogDebug(1, "Looking for licence file: " & FileNameAndPath)
            If My.Computer.FileSystem.FileExists(FileNameAndPath) Then
                Logs.WriteLogDebug(1, "Licence file exists.")
            Else
                ' A missing file is not an error. Settings keep whatever key and email they
                ' already held.
                FileNameAndPath = ""
                Logs.WriteLogDebug(1, "Licence file does not exist. Reading from user options.")
                RetVal = False
                Return RetVal
            End If
            ' The file is read as three lines: the encrypted key, the registered email and the
            ' company. A missing line gives Nothing.
            Dim fs As New FileStream(FileNameAndPath, FileMode.Open, FileAccess.Read)
            Dim sr As New StreamReader(fs)

            'Read key and email address
            m_KeyEncrypted = sr.ReadLine()
            My.Settings.Key = m_KeyEncrypted
            My.Settings.RegisteredEmail = sr.ReadLine()

            'Checking is not essential
            My.Settings.RegisteredCompany = sr.ReadLine()

            ' Saving makes the file's values the user options used by IsValidKey.
            My.Settings.Save()
            sr.Close()
        Catch ex As Exception
            Logs.WriteLogDebug(1, "ERROR: Could not read licence file. Reading from user options. Error: " & ex.Message)
            FileNameAndPath = ""
            RetVal = False
        End Try

        Return RetVal

    End Function

    ''' <summary>
    ''' Bit mask test that is True only when every bit of CheckFunction is set in the matrix. With
    ''' matrix 6 (binary 110), a check of 2 gives 6 And 2 = 2, so True. A check of 5 gives 6 And 5 =
    ''' 4, which is not 5, so False.
    ''' </summary>
    Function AccessToFunction(ByVal FunctoinMatrix As Int64, ByVal CheckFunction As Object)

        Return ((FunctoinMatrix And CheckFunction) = CheckFunction)

    End Function

End Class
