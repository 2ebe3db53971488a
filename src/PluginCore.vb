Imports System
Imports Decal.Adapter

''' <summary>
''' The class the host starts. When a character logs in, its settings are loaded from Settings.xml,
''' or created there with the defaults, and an old profile is imported.
''' </summary>
Public Class PluginCore
    Inherits PluginBase

    Private MyCharacter As MyCharacter

    Protected Overrides Sub Startup()
        AddHandler Core.CharacterFilter.LoginComplete, AddressOf CharacterFilter_LoginComplete
    End Sub

    Protected Overrides Sub Shutdown()
        RemoveHandler Core.CharacterFilter.LoginComplete, AddressOf CharacterFilter_LoginComplete
    End Sub

    Private Sub CharacterFilter_LoginComplete(ByVal sender As Object, ByVal e As EventArgs)
        MyCharacter = New MyCharacter(Core.CharacterFilter.Id, Core.CharacterFilter.Name)
    End Sub
End Class
