' Holds a spell ID, a spell name and an object ID together as one record. Each value is set by the
' constructor and can be changed later through its property.
Imports System
Imports Decal.Adapter
Imports Decal.Adapter.Wrappers

Public Class CastStackItem
    Private mSpellID As Integer
    Private mObjectID As Integer
    Private mName As String = "" 'Current spell being casted.

    Public Sub New(ByVal iSpellID As Integer, ByVal sName As String, ByVal iObjectID As Integer)
        mSpellID = iSpellID
        mName = sName
        mObjectID = iObjectID
    End Sub

    Public Property SpellID() As Integer
        Get
            Return mSpellID
        End Get
        Set(ByVal Value As Integer)
            mSpellID = Value
        End Set
    End Property
    Public Property ObjectID() As Integer
        Get
            Return mObjectID
        End Get
        Set(ByVal Value As Integer)
            mObjectID = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            ' A name set to Nothing is replaced with an empty string here and stored, so callers
            ' never receive Nothing from Name.
            If mName Is Nothing Then mName = ""
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property
End Class
