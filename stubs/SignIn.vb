' Stand-in for the sign-in service: the ASP.NET SQL Server membership and role database can't be had
' here. The users and their passwords are Web.config's forms credentials; each role is an attribute
' of the role provider's entry, listing its users (teacher="alice,bob"). No registration, no
' password reset: the members that the site does not call throw NotSupportedException.
Imports System.Collections.Specialized
Imports System.Web.Security

Public Class ConfigMembershipProvider
    Inherits MembershipProvider

    Public Overrides Function ValidateUser(username As String, password As String) As Boolean
        ' Checks the pair against the forms credentials in Web.config. SqlMembershipProvider reads
        ' its database instead and counts failed attempts toward a lockout.
        Return FormsAuthentication.Authenticate(username, password)
    End Function

    Public Overrides Property ApplicationName As String

    Public Overrides ReadOnly Property EnablePasswordReset As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property EnablePasswordRetrieval As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property MaxInvalidPasswordAttempts As Integer
        Get
            ' With this limit and the zeros below, no account is ever locked out and no password
            ' rule applies. SqlMembershipProvider defaults to 5 attempts, 7 characters and one
            ' non-alphanumeric character.
            Return Integer.MaxValue
        End Get
    End Property

    Public Overrides ReadOnly Property MinRequiredNonAlphanumericCharacters As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property MinRequiredPasswordLength As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property PasswordAttemptWindow As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property PasswordFormat As MembershipPasswordFormat
        Get
            Return MembershipPasswordFormat.Clear
        End Get
    End Property

    Public Overrides ReadOnly Property PasswordStrengthRegularExpression As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property RequiresQuestionAndAnswer As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property RequiresUniqueEmail As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function ChangePassword(username As String, oldPassword As String, newPassword As String) As Boolean
        Throw New NotSupportedException()
    End Function

    Public Overrides Function ChangePasswordQuestionAndAnswer(username As String, password As String, newPasswordQuestion As String, newPasswordAnswer As String) As Boolean
        Throw New NotSupportedException()
    End Function

    Public Overrides Function CreateUser(username As String, password As String, email As String, passwordQuestion As String, passwordAnswer As String, isApproved As Boolean, providerUserKey As Object, ByRef status As MembershipCreateStatus) As MembershipUser
        Throw New NotSupportedException()
    End Function

    Public Overrides Function DeleteUser(username As String, deleteAllRelatedData As Boolean) As Boolean
        Throw New NotSupportedException()
    End Function

    Public Overrides Function FindUsersByEmail(emailToMatch As String, pageIndex As Integer, pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
        Throw New NotSupportedException()
    End Function

    Public Overrides Function FindUsersByName(usernameToMatch As String, pageIndex As Integer, pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetAllUsers(pageIndex As Integer, pageSize As Integer, ByRef totalRecords As Integer) As MembershipUserCollection
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetNumberOfUsersOnline() As Integer
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetPassword(username As String, answer As String) As String
        Throw New NotSupportedException()
    End Function

    Public Overloads Overrides Function GetUser(username As String, userIsOnline As Boolean) As MembershipUser
        Throw New NotSupportedException()
    End Function

    Public Overloads Overrides Function GetUser(providerUserKey As Object, userIsOnline As Boolean) As MembershipUser
        Throw New NotSupportedException()
    End Function

    Public Overrides Function GetUserNameByEmail(email As String) As String
        Throw New NotSupportedException()
    End Function

    Public Overrides Function ResetPassword(username As String, answer As String) As String
        Throw New NotSupportedException()
    End Function

    Public Overrides Function UnlockUser(userName As String) As Boolean
        Throw New NotSupportedException()
    End Function

    Public Overrides Sub UpdateUser(user As MembershipUser)
        Throw New NotSupportedException()
    End Sub
End Class

Public Class ConfigRoleProvider
    Inherits RoleProvider

    ' Role name -> comma-separated user names, from the provider's entry in Web.config.
    Private ReadOnly members As New NameValueCollection()

    Public Overrides Sub Initialize(name As String, config As NameValueCollection)
        members.Add(config)
        members.Remove("description")
        MyBase.Initialize(name, config)
    End Sub

    Public Overrides Property ApplicationName As String

    Public Overrides Function GetUsersInRole(roleName As String) As String()
        ' A role that is not listed gives an empty array here, where SqlRoleProvider throws
        ' ProviderException. Names are split on commas only and compared case-sensitively, unlike
        ' that provider's case-insensitive lookup.
        Return If(members(roleName), "").Split(","c).Where(Function(u) u <> "").ToArray()
    End Function

    Public Overrides Function GetRolesForUser(username As String) As String()
        Return members.AllKeys.Where(Function(r) GetUsersInRole(r).Contains(username)).ToArray()
    End Function

    Public Overrides Function IsUserInRole(username As String, roleName As String) As Boolean
        Return GetUsersInRole(roleName).Contains(username)
    End Function

    Public Overrides Function GetAllRoles() As String()
        Throw New NotSupportedException()
    End Function

    Public Overrides Function RoleExists(roleName As String) As Boolean
        Throw New NotSupportedException()
    End Function

    Public Overrides Function FindUsersInRole(roleName As String, usernameToMatch As String) As String()
        Throw New NotSupportedException()
    End Function

    Public Overrides Sub AddUsersToRoles(usernames() As String, roleNames() As String)
        Throw New NotSupportedException()
    End Sub

    Public Overrides Sub CreateRole(roleName As String)
        Throw New NotSupportedException()
    End Sub

    Public Overrides Function DeleteRole(roleName As String, throwOnPopulatedRole As Boolean) As Boolean
        Throw New NotSupportedException()
    End Function

    Public Overrides Sub RemoveUsersFromRoles(usernames() As String, roleNames() As String)
        Throw New NotSupportedException()
    End Sub
End Class
