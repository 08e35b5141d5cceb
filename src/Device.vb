Imports System.Xml

''' <summary>
''' The schedules and calendars of one BACnet device, keyed by their instance. The nodes are made by
''' Form1's document, so that they can be appended to its Collections.
''' </summary>
Public Class Device

    Public Net As String
    Public DeviceId As String
    Public Schedules As New Dictionary(Of String, XmlNode)
    Public Calendars As New Dictionary(Of String, XmlNode)

    Public Sub AddSchedule(sName As String, sDescription As String, sInstance As String, sAssoc As String)
        Dim _node As XmlElement = NewNode("Schedule", sName, sDescription, sInstance)
        _node.SetAttribute("assoc", sAssoc)
        Schedules.Add(sInstance, _node)
    End Sub

    Public Sub AddCalendar(sName As String, sDescription As String, sInstance As String)
        Calendars.Add(sInstance, NewNode("Calendar", sName, sDescription, sInstance))
    End Sub

    Private Function NewNode(sType As String, sName As String, sDescription As String, sInstance As String) As XmlElement
        Dim _node As XmlElement = Form1.xdoc.CreateElement(sType)
        _node.SetAttribute("id", sName)
        _node.SetAttribute("description", sDescription)
        _node.SetAttribute("instance", sInstance)
        Return _node
    End Function

End Class
