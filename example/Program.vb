Imports BuffMe
Imports Decal.Adapter

''' <summary>
''' Does the host's part: starts PluginCore, logs in the character whose ID and name are the two
''' arguments, then shuts the plugin down. Settings.xml then stands beside BuffMe.dll.
''' </summary>
Module Program
    Sub Main(ByVal Args() As String)
        Dim Core As New CoreManager
        Dim Plugin As New PluginCore

        Plugin.Start(Core)
        Core.CharacterFilter.Login(CInt(Args(0)), Args(1))
        Plugin.Unload()
    End Sub
End Module
