' Stand-in for Decal's Decal.Adapter.dll: Decal is the host program that loads plugins into the game
' client and can't be had here. This holds only what BuffMe calls, and the few public members the
' host's side needs to start a plugin, log a character in and shut the plugin down.

''' <summary>
''' The base class of a plugin that the host starts and shuts down.
''' </summary>
Public MustInherit Class PluginBase
    Private MyCore As CoreManager

    Protected ReadOnly Property Core() As CoreManager
        Get
            Return MyCore
        End Get
    End Property

    Protected MustOverride Sub Startup()
    Protected MustOverride Sub Shutdown()

    ''' <summary>
    ''' Host side: hands the plugin the host's core, then starts it.
    ''' </summary>
    Public Sub Start(ByVal HostCore As CoreManager)
        MyCore = HostCore
        Startup()
    End Sub

    ''' <summary>
    ''' Host side: shuts the plugin down.
    ''' </summary>
    Public Sub Unload()
        Shutdown()
    End Sub
End Class

''' <summary>
''' The host's core, shared with each plugin it starts.
''' </summary>
Public Class CoreManager
    Private MyCharacterFilter As New Wrappers.CharacterFilter

    Public ReadOnly Property CharacterFilter() As Wrappers.CharacterFilter
        Get
            Return MyCharacterFilter
        End Get
    End Property
End Class

Namespace Wrappers
    ''' <summary>
    ''' The character that is logged in.
    ''' </summary>
    Public Class CharacterFilter
        Private MyId As Integer
        Private MyName As String = ""

        Public Event LoginComplete As EventHandler

        Public ReadOnly Property Id() As Integer
            Get
                Return MyId
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return MyName
            End Get
        End Property

        ''' <summary>
        ''' Host side: logs the character in and raises LoginComplete.
        ''' </summary>
        Public Sub Login(ByVal CharacterId As Integer, ByVal CharacterName As String)
            MyId = CharacterId
            MyName = CharacterName
            RaiseEvent LoginComplete(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
