' Keeps one character's settings (three levels, three thresholds and a wand value) in
' Settings.xml, which sits in the executing assembly's folder. Each character's settings are
' attributes of a Root child element named "ID" followed by the character ID. The constructor
' loads or creates the document, adds this character's element with defaults if it is absent,
' copies the attributes into fields and saves. Every setter updates its field, rewrites the
' matching attribute and saves the whole file at once. For a newly added element, values from a
' matching entry in BuffMeProfiles.xml are imported through those setters.
Imports System
Imports System.Xml

Public Class MyCharacter
    Private MyXML As New Xml.XmlDocument
    Private MyXMLFile As String
    Private AppPath As String = GetApplicationPath()

    ''' <summary>
    ''' Set only by LoadXML, and only when this character had no element yet.
    ''' </summary>
    Private OldFileFound As Boolean = False

    Private MyID As Integer
    Private MyName As String
    Private MyHealLevel As Integer
    Private MyStaminaLevel As Integer
    Private MyManaLevel As Integer
    Private MyHealThreashold As Integer
    Private MyStaminaThreashold As Integer
    Private MyManaThreashold As Integer
    Private MyEquipWand As Integer

    Sub New(ByVal ID As Integer, ByVal Name As String)
        MyID = ID
        MyName = Name
        MyXMLFile = AppPath & "\Settings.xml"
        LoadXML()
    End Sub

    ReadOnly Property ID() As Integer
        Get
            Return MyID
        End Get
    End Property

    ReadOnly Property Name() As String
        Get
            Return MyName
        End Get
    End Property

    Property HealLevel() As Integer
        Get
            Return MyHealLevel
        End Get
        Set(ByVal Value As Integer)
            MyHealLevel = Value
            ' For ID 42 the path is "//Root/ID42". The element was created by LoadXML during
            ' construction. Each set saves the full file, so an import through UpgradeXML writes
            ' it seven times.
            MyXML.SelectSingleNode(String.Format("//Root/ID{0}", MyID)).Attributes("HealLevel").Value = CStr(MyHealLevel)
            MyXML.Save(MyXMLFile)
        End Set
    End Property

    Property StaminaLevel() As Integer
        Get
            Return MyStaminaLevel
        End Get
        Set(ByVal Value As Integer)
            MyStaminaLevel = Value
            MyXML.SelectSingleNode(String.Format("//Root/ID{0}", MyID)).Attributes("StaminaLevel").Value = CStr(MyStaminaLevel)
            MyXML.Save(MyXMLFile)
        End Set
    End Property

    Property ManaLevel() As Integer
        Get
            Return MyManaLevel
        End Get
        Set(ByVal Value As Integer)
            MyManaLevel = Value
            MyXML.SelectSingleNode(String.Format("//Root/ID{0}", MyID)).Attributes("ManaLevel").Value = CStr(MyManaLevel)
            MyXML.Save(MyXMLFile)
        End Set
    End Property

    Property HealThreashold() As Integer
        Get
            Return MyHealThreashold
        End Get
        Set(ByVal Value As Integer)
            MyHealThreashold = Value
            MyXML.SelectSingleNode(String.Format("//Root/ID{0}", MyID)).Attributes("HealThreashold").Value = CStr(MyHealThreashold)
            MyXML.Save(MyXMLFile)
        End Set
    End Property

    Property StaminaThreashold() As Integer
        Get
            Return MyStaminaThreashold
        End Get
        Set(ByVal Value As Integer)
            MyStaminaThreashold = Value
            MyXML.SelectSingleNode(String.Format("//Root/ID{0}", MyID)).Attributes("StaminaThreashold").Value = CStr(MyStaminaThreashold)
            MyXML.Save(MyXMLFile)
        End Set
    End Property

    Property ManaThreashold() As Integer
        Get
            Return MyManaThreashold
        End Get
        Set(ByVal Value As Integer)
            MyManaThreashold = Value
            MyXML.SelectSingleNode(String.Format("//Root/ID{0}", MyID)).Attributes("ManaThreashold").Value = CStr(MyManaThreashold)
            MyXML.Save(MyXMLFile)
        End Set
    End Property

    Property EquipWand() As Integer
        Get
            Return MyEquipWand
        End Get
        Set(ByVal Value As Integer)
            MyEquipWand = Value
            MyXML.SelectSingleNode(String.Format("//Root/ID{0}", MyID)).Attributes("EquipWand").Value = CStr(MyEquipWand)
            MyXML.Save(MyXMLFile)
        End Set
    End Property

    Private Function GetApplicationPath() As String
        Try
            ' Uses the folder of the running assembly, not the current working directory. Any
            ' exception gives an empty string instead.
            Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Private Sub LoadXML()
        Dim Node As XmlNode

        If My.Computer.FileSystem.FileExists(MyXMLFile) Then
            MyXML.Load(MyXMLFile)
        Else
            'Create the basic XMLFile
            MyXML.AppendChild(MyXML.CreateElement("Root"))
        End If

        ' This finds the element only if it is a direct child of Root. A missing element leaves
        ' Node as Nothing.
        Node = MyXML.SelectSingleNode(String.Format("//Root/ID{0}", MyID))

        If Node Is Nothing Then
            ' The old profile file is checked for only here. A character that already has an
            ' element is never imported again.
            If My.Computer.FileSystem.FileExists(AppPath & "\BuffMeProfiles.xml") Then OldFileFound = True
            Node = MyXML.SelectSingleNode("Root").AppendChild(MyXML.CreateElement("ID" & MyID))
            Node.Attributes.Append(MyXML.CreateAttribute("Name")).Value = MyName
            ' Defaults are 0 for the levels and the wand, and 60, 75 and 40 for the heal, stamina
            ' and mana thresholds.
            Node.Attributes.Append(MyXML.CreateAttribute("HealLevel")).Value = "0"
            Node.Attributes.Append(MyXML.CreateAttribute("StaminaLevel")).Value = "0"
            Node.Attributes.Append(MyXML.CreateAttribute("ManaLevel")).Value = "0"
            Node.Attributes.Append(MyXML.CreateAttribute("HealThreashold")).Value = "60"
            Node.Attributes.Append(MyXML.CreateAttribute("StaminaThreashold")).Value = "75"
            Node.Attributes.Append(MyXML.CreateAttribute("ManaThreashold")).Value = "40"
            Node.Attributes.Append(MyXML.CreateAttribute("EquipWand")).Value = "0"
        End If

        ' This throws if an attribute is missing or not a number, so a hand-edited file can
        ' stop construction here.
        MyHealLevel = CInt(Node.Attributes("HealLevel").Value)
        MyStaminaLevel = CInt(Node.Attributes("StaminaLevel").Value)
        MyManaLevel = CInt(Node.Attributes("ManaLevel").Value)
        MyHealThreashold = CInt(Node.Attributes("HealThreashold").Value)
        MyStaminaThreashold = CInt(Node.Attributes("StaminaThreashold").Value)
        MyManaThreashold = CInt(Node.Attributes("ManaThreashold").Value)
        MyEquipWand = CInt(Node.Attributes("EquipWand").Value)

        ' The save runs on every construction, so a new file or new element reaches disk even if
        ' no setter is ever called.
        MyXML.Save(MyXMLFile)

        ' The import runs only after the node exists and has been saved, because each setter looks
        ' the node up again. It runs only when this character's node was just created, so a value
        ' changed afterwards is not overwritten at the next construction.
        If OldFileFound Then UpgradeXML()
    End Sub

    Private Sub UpgradeXML()
        Dim OldXML As New Xml.XmlDocument
        Dim Node As XmlNode

        OldXML.Load(AppPath & "\BuffMeProfiles.xml")

        ' The old format names the values Heal, Stamina, Mana and Wand. Every Character element
        ' whose Name equals this character's name is applied in order, so with duplicates the last
        ' one wins.
        For Each Node In OldXML.SelectNodes("//Profiles/Character")
            If Node.Attributes("Name").Value = MyName Then
                ' A missing attribute on a matching entry makes .Value throw. Because the import
                ' runs from LoadXML, that exception escapes the constructor.
                HealLevel = CInt(Node.Attributes("Heal").Value)
                StaminaLevel = CInt(Node.Attributes("Stamina").Value)
                ManaLevel = CInt(Node.Attributes("Mana").Value)
                HealThreashold = CInt(Node.Attributes("HealThreashold").Value)
                StaminaThreashold = CInt(Node.Attributes("StaminaThreashold").Value)
                ManaThreashold = CInt(Node.Attributes("ManaThreashold").Value)
                EquipWand = CInt(Node.Attributes("Wand").Value)
            End If
        Next
    End Sub
End Class
