' Stand-in for MilaLia.Utilizadores and MilaLia.Utilizadores.Password, the maker's user library,
' which cannot be had. Its membership (a sign-in service) is a plain replacement that is not
' rebuilt. Users, password rules and the log live in one XML file whose path is the host's
' appSettings entry "MilaLia.Utilizadores.Ficheiro" (relative to the program's folder):
'   <dados>
'     <utilizador id="1" login="ana" email="ana@escola.pt" password="(SHA-256, hex)" />
'     <regras MinimoCaracteres="8" ... />
'     <log tipo="..." por="..." ip="..." data="..." ... />
'   </dados>
Imports System.Configuration
Imports System.IO
Imports System.Security.Cryptography
Imports System.Web.Security
Imports System.Xml.Linq

Namespace MilaLia.Utilizadores

    Friend Class Ficheiro
        Private Shared ReadOnly _lock As New Object

        ''' <summary>Reads the file, hands it to fn and writes it back when gravar is set.</summary>
        Public Shared Function Usar(Of T)(fn As Func(Of XElement, T), Optional gravar As Boolean = False) As T
            Dim caminho = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ConfigurationManager.AppSettings("MilaLia.Utilizadores.Ficheiro"))
            SyncLock _lock
                Dim dados = If(File.Exists(caminho), XElement.Load(caminho), New XElement("dados"))
                Dim r = fn(dados)
                If gravar Then
                    ' Written aside and renamed over, so that a reader never meets a half-written file.
                    dados.Save(caminho & ".tmp")
                    If File.Exists(caminho) Then File.Replace(caminho & ".tmp", caminho, Nothing) Else File.Move(caminho & ".tmp", caminho)
                End If
                Return r
            End SyncLock
        End Function

        Public Shared Sub Registar(dados As XElement, tipo As String, userLog As String, ip As String, ParamArray detalhes As XAttribute())
            dados.Add(New XElement("log", New XAttribute("tipo", tipo), New XAttribute("por", If(userLog, "")),
                                   New XAttribute("ip", If(ip, "")), New XAttribute("data", Date.Now.ToString("o")), detalhes))
        End Sub
    End Class

    ''' <summary>A user of the file, as the membership hands it out.</summary>
    Public Class Utilizador
        Inherits MembershipUser

        Private ReadOnly _dados As XElement

        Public Sub New(dados As XElement)
            _dados = dados
        End Sub

        Public Overrides ReadOnly Property UserName As String
            Get
                Return _dados.@login
            End Get
        End Property

        Public Overrides Property Email As String
            Get
                Return _dados.@email
            End Get
            Set(value As String)
                _dados.@email = value
            End Set
        End Property

        Public Overrides ReadOnly Property ProviderUserKey As Object
            Get
                Return CInt(_dados.@id)
            End Get
        End Property
    End Class

    Public Class MembershipStore
        Public Function GetUser(login As String) As MembershipUser
            Return Ficheiro.Usar(Function(dados)
                                     Dim u = dados.<utilizador>.FirstOrDefault(Function(x) String.Equals(x.@login, login, StringComparison.OrdinalIgnoreCase))
                                     Return If(u Is Nothing, Nothing, New Utilizador(u))
                                 End Function)
        End Function

        ''' <summary>Replaces the stored hash of the user's password; False when no such user exists.</summary>
        Public Function ChangePassword(id As Integer, userName As String, newPassword As String, userLog As String, ip As String) As Boolean
            Return Ficheiro.Usar(Function(dados)
                                     Dim u = dados.<utilizador>.FirstOrDefault(Function(x) CInt(x.@id) = id AndAlso x.@login = userName)
                                     If u Is Nothing Then Return False
                                     Using sha = SHA256.Create()
                                         u.@password = String.Concat(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(newPassword)).Select(Function(b) b.ToString("x2")))
                                     End Using
                                     Ficheiro.Registar(dados, "ChangePassword", userLog, ip, New XAttribute("utilizador", userName))
                                     Return True
                                 End Function, True)
        End Function
    End Class

    ''' <summary>The two names under which the programs reach the one user store.</summary>
    Public Module Utilizadores
        Public ReadOnly Property InovarMembership As New MembershipStore

        Public ReadOnly Property GalmelioMembership As MembershipStore
            Get
                Return InovarMembership
            End Get
        End Property
    End Module

End Namespace

Namespace MilaLia.Utilizadores.Password

    Public Class PasswordConfig
        Public Property MinimoCaracteres As Integer
        Public Property MinimoMaisculas As Integer
        Public Property MinimoDigitos As Integer
        Public Property MinimoSimbolos As Integer
        Public Property MaximoDiasAlterar As Integer

        ''' <summary>The required minimum rules.</summary>
        Public Shared Function GetDefaultNew() As PasswordConfig
            Return New PasswordConfig With {.MinimoCaracteres = 8, .MinimoMaisculas = 1, .MinimoDigitos = 1, .MinimoSimbolos = 1, .MaximoDiasAlterar = 365}
        End Function

        ''' <summary>True when each rule asks at least as much as min's.</summary>
        Public Function ValidateMinimumConfig(min As PasswordConfig) As Boolean
            Return MinimoCaracteres >= min.MinimoCaracteres AndAlso MinimoMaisculas >= min.MinimoMaisculas AndAlso
                   MinimoDigitos >= min.MinimoDigitos AndAlso MinimoSimbolos >= min.MinimoSimbolos
        End Function
    End Class

    Public Class PasswordService

        ''' <summary>The stored rules; while none are stored, the required minimum when asked, else Nothing.</summary>
        Public Shared Function GetConfig(defaultWhenNone As Boolean) As PasswordConfig
            Return Ficheiro.Usar(Function(dados)
                                     Dim regras = dados.<regras>.FirstOrDefault()
                                     If regras Is Nothing Then Return If(defaultWhenNone, PasswordConfig.GetDefaultNew(), Nothing)
                                     Dim config As New PasswordConfig
                                     For Each p In GetType(PasswordConfig).GetProperties()
                                         p.SetValue(config, CInt(regras.Attribute(p.Name)))
                                     Next
                                     Return config
                                 End Function)
        End Function

        Public Shared Sub SaveConfig(config As PasswordConfig, userLog As String, ip As String)
            Ficheiro.Usar(Function(dados)
                              dados.<regras>.Remove()
                              dados.Add(New XElement("regras", GetType(PasswordConfig).GetProperties().Select(Function(p) New XAttribute(p.Name, p.GetValue(config)))))
                              Ficheiro.Registar(dados, "SaveConfig", userLog, ip)
                              Return True
                          End Function, True)
        End Sub

        ''' <summary>A random 8-digit code whose first digit is not 0.</summary>
        Public Shared Function GerarCodigoVerificacao() As String
            Dim b(3) As Byte
            Using rng = RandomNumberGenerator.Create()
                rng.GetBytes(b)
            End Using
            Return (10000000 + BitConverter.ToUInt32(b, 0) Mod 90000000UI).ToString()
        End Function

        ''' <summary>Records a notification mail about a changed password that could not be sent.</summary>
        Public Shared Sub SaveLogAlterarPasswordEnvioEmail(user As MembershipUser, errorTxt As String, userLog As String, ip As String)
            Ficheiro.Usar(Function(dados)
                              Ficheiro.Registar(dados, "EnvioEmail", userLog, ip, New XAttribute("utilizador", If(user?.UserName, "")), New XAttribute("erro", If(errorTxt, "")))
                              Return True
                          End Function, True)
        End Sub
    End Class

End Namespace
