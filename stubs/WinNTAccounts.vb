''' <summary>
''' Stand-in for the WinNT accounts provider that GetObject("WinNT://...") binds on Windows; Mono's
''' GetObject cannot bind a moniker. Compiled in only off Windows. It serves the monikers that the
''' programs use, from a plain text account store, accounts.txt beside the program: one line a local
''' group, "group=member,member" in order, and ":disabled=account,account". Lines starting with #
''' are comments.
''' </summary>
Module WinNTAccounts

    ''' <summary>
    ''' Only the part after the first slash is read, so the computer name is ignored. Any moniker
    ''' with a name but no user class binds a group here, whereas the real provider binds whatever
    ''' object has that name.
    ''' </summary>
    Public Function GetObject(ByVal PathName As String) As Object
        If Not PathName.StartsWith("WinNT://", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Not a WinNT moniker: " & PathName)
        Dim parts() As String = PathName.Substring(8).Split(","c)
        Dim names() As String = parts(0).Split("/"c)
        If names.Length = 1 Then Return New WinNTComputer
        If parts.Length > 1 AndAlso String.Equals(parts(1), "user", StringComparison.OrdinalIgnoreCase) Then Return New WinNTUser(names(1))
        Return New WinNTGroup(names(1))
    End Function

    ''' <summary>Whether an account name is this one; account names ignore case.</summary>
    Private Function Named(ByVal name As String) As Predicate(Of String)
        Return Function(m) String.Equals(m, name, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>The account store as read from accounts.txt; Save writes it back.</summary>
    Friend Class WinNTStore
        Private Shared ReadOnly StoreFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "accounts.txt")
        Public Comments As New List(Of String)
        Public Groups As New List(Of String)
        Public Members As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        Public Disabled As New List(Of String)

        Public Sub New()
            For Each line As String In IO.File.ReadAllLines(StoreFile)
                If line.StartsWith("#") Then
                    Comments.Add(line)
                ElseIf line.IndexOf("=") > 0 Then
                    Dim name As String = line.Substring(0, line.IndexOf("=")).Trim()
                    Dim accounts As New List(Of String)
                    For Each account As String In line.Substring(line.IndexOf("=") + 1).Split(","c)
                        If account.Trim() <> "" Then accounts.Add(account.Trim())
                    Next
                    If name = ":disabled" Then
                        Disabled = accounts
                    Else
                        Groups.Add(name)
                        Members(name) = accounts
                    End If
                End If
            Next
        End Sub

        Public Function GroupMembers(ByVal group As String) As List(Of String)
            If Not Members.ContainsKey(group) Then Throw New InvalidOperationException("The group name could not be found: " & group)
            Return Members(group)
        End Function

        ''' <summary>
        ''' Unlike Windows, where an account exists apart from its groups, an account here exists
        ''' only while some group lists it.
        ''' </summary>
        Public Sub CheckUser(ByVal user As String)
            For Each group As String In Groups
                If Members(group).Exists(Named(user)) Then Exit Sub
            Next
            Throw New InvalidOperationException("The user name could not be found: " & user)
        End Sub

        Public Sub Save()
            Dim lines As New List(Of String)(Comments)
            For Each group As String In Groups
                lines.Add(group & "=" & String.Join(",", Members(group)))
            Next
            lines.Add(":disabled=" & String.Join(",", Disabled))
            IO.File.WriteAllLines(StoreFile, lines.ToArray())
        End Sub
    End Class

    ''' <summary>The computer: its groups, and Delete of an account.</summary>
    Public Class WinNTComputer
        Implements IEnumerable
        ''' <summary>
        ''' Never read in this stub. Enumeration yields only groups whatever Filter holds, whereas
        ''' the real provider's Filter picks which classes are enumerated.
        ''' </summary>
        Public Filter As Object

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim groups As New List(Of WinNTGroup)
            For Each group As String In New WinNTStore().Groups
                groups.Add(New WinNTGroup(group))
            Next
            Return groups.GetEnumerator()
        End Function

        ''' <summary>
        ''' className is ignored here.
        ''' </summary>
        Public Sub Delete(ByVal className As String, ByVal name As String)
            Dim store As New WinNTStore
            store.CheckUser(name)
            For Each group As String In store.Groups
                store.Members(group).RemoveAll(Named(name))
            Next
            store.Disabled.RemoveAll(Named(name))
            store.Save()
        End Sub
    End Class

    ''' <summary>A local group: its members, Add and Remove of a user given by its moniker.</summary>
    Public Class WinNTGroup
        Public ReadOnly Name As String
        Public ReadOnly [Class] As String = "Group"

        Public Sub New(ByVal groupName As String)
            Name = groupName
            Call New WinNTStore().GroupMembers(groupName)
        End Sub

        Public Function Members() As IEnumerable
            Dim users As New List(Of WinNTUser)
            For Each user As String In New WinNTStore().GroupMembers(Name)
                users.Add(New WinNTUser(user))
            Next
            Return users
        End Function

        Public Sub Add(ByVal userPath As String)
            Dim store As New WinNTStore
            Dim user As String = UserName(userPath)
            store.CheckUser(user)
            If store.GroupMembers(Name).Exists(Named(user)) Then Throw New InvalidOperationException("The account is already a member of " & Name)
            store.GroupMembers(Name).Add(user)
            store.Save()
        End Sub

        Public Sub Remove(ByVal userPath As String)
            Dim store As New WinNTStore
            If store.GroupMembers(Name).RemoveAll(Named(UserName(userPath))) = 0 Then Throw New InvalidOperationException("The account is not a member of " & Name)
            store.Save()
        End Sub

        Private Function UserName(ByVal userPath As String) As String
            Dim path As String = userPath.Split(","c)(0)
            Return path.Substring(path.LastIndexOf("/") + 1)
        End Function
    End Class

    ''' <summary>A user account: UserFlags (2 disables it) and SetInfo to store it.</summary>
    Public Class WinNTUser
        Public ReadOnly Name As String
        Public UserFlags As Integer

        Public Sub New(ByVal userName As String)
            Name = userName
            Dim store As New WinNTStore
            store.CheckUser(userName)
            If store.Disabled.Exists(Named(userName)) Then UserFlags = 2
        End Sub

        Public Sub SetInfo()
            Dim store As New WinNTStore
            store.Disabled.RemoveAll(Named(Name))
            If (UserFlags And 2) = 2 Then store.Disabled.Add(Name)
            store.Save()
        End Sub
    End Class
End Module
