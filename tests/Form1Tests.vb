Imports System.IO
Imports System.Xml
Imports Xunit

''' <summary>
''' Drives the program's default Form1 as a user would. One class, so that the tests don't run in
''' parallel on the same form.
''' </summary>
Public Class Form1Tests

    ' Device 5.1200 gets its schedules first, device 6.300 its calendar first.
    Private ReadOnly Rows() As String = {
        "BACSCHED,Fan,Fan schedule,,AV1,5,1200,1",
        "BACSCHED,Pump,Pump schedule,,AV2,5,1200,2",
        "BACCAL,Holidays,Public holidays,,5,1200,3",
        "BACCAL,Closures,Site closures,,6,300,1",
        "BACSCHED,Lights,Lights schedule,,BV7,6,300,4"}

    ''' <summary>
    ''' Shows the default form as it opens: all objects, no migration.
    ''' </summary>
    Private Function OpenForm() As Form1
        ' My.Forms.Form1 hands back the default instance, so every test drives the same form, and
        ' settings left by an earlier test stay unless they are reset here.
        Dim f As Form1 = ConvertSchedules.My.Forms.Form1
        f.Show()
        ' Both controls are set on each call because the shared form may still hold the filter or
        ' migration choice of a previous test.
        f.rb_All.Checked = True
        f.chk_AzbilMigration.Checked = False
        Return f
    End Function

    ''' <summary>
    ''' Writes Schedules.dat in a new folder, presses START and reads back that folder's Schedules.xml.
    ''' </summary>
    Private Function PressStart(f As Form1) As XmlDocument
        ' A fresh random folder per press means the Schedules.xml loaded below can only come from
        ' this press, not from an earlier one.
        Dim _dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(_dir)
        f.tbx_Path.Text = Path.Combine(_dir, "Schedules.dat")
        File.WriteAllLines(f.tbx_Path.Text, Rows)
        f.btn_Start.PerformClick()
        Dim _doc As New XmlDocument
        ' START is expected to write Schedules.xml beside the .dat file; if it wrote nothing, Load
        ' throws and the test fails.
        _doc.Load(Path.Combine(_dir, "Schedules.xml"))
        Return _doc
    End Function

    ''' <summary>
    ''' One line per Collection: its type, its id and the ids of the objects it holds.
    ''' </summary>
    Private Function Collections(doc As XmlDocument) As String()
        ' Gives lines such as "BACnetSchedules 5.1200: Fan Pump"; an empty Collection yields
        ' "BACnetCalendars 5.1200:", since String.Concat of no ids is empty.
        Return doc.SelectNodes("/Import/Group/Collection").Cast(Of XmlNode).Select(
            Function(c) c.Attributes("type").Value & " " & c.Attributes("id").Value & ":" &
                String.Concat(c.ChildNodes.Cast(Of XmlNode).Select(Function(o) " " & o.Attributes("id").Value))).ToArray()
    End Function

    <Fact>
    Public Sub MigrationBoxShowsAndHidesBranchFileBoxes()
        Dim f As Form1 = OpenForm()
        f.chk_AzbilMigration.Checked = True
        Assert.True(f.tbx_AzbilFilePath.Visible And f.btn_AzbilOpenFile.Visible)
        f.chk_AzbilMigration.Checked = False
        Assert.False(f.tbx_AzbilFilePath.Visible Or f.btn_AzbilOpenFile.Visible)
    End Sub

    <Fact>
    Public Sub StartWritesCollectionsPerDevice()
        Dim _doc As XmlDocument = PressStart(OpenForm())

        Assert.Equal("Communication", _doc.SelectSingleNode("/Import/Group/@customRef").Value)
        ' Devices appear in the order of their first row, and within each device Schedules come
        ' before Calendars even though device 6.300's calendar row precedes its schedule row.
        Assert.Equal({"BACnetSchedules 5.1200: Fan Pump", "BACnetCalendars 5.1200: Holidays",
                      "BACnetSchedules 6.300: Lights", "BACnetCalendars 6.300: Closures"}, Collections(_doc))
        ' //Schedule picks the first in document order, Fan, with assoc written after the three
        ' common attributes.
        Assert.Equal("<Schedule id=""Fan"" description=""Fan schedule"" instance=""1"" assoc=""AV1"" />",
                     _doc.SelectSingleNode("//Schedule").OuterXml)
        Assert.Equal("<Calendar id=""Closures"" description=""Site closures"" instance=""1"" />",
                     _doc.SelectSingleNode("//Calendar[@id='Closures']").OuterXml)
    End Sub

    <Fact>
    Public Sub FilterLeavesTheOtherCollectionsEmpty()
        Dim f As Form1 = OpenForm()

        ' The filter still writes all four Collections; the unselected kind stays empty.
        f.rb_Schedules.Checked = True
        Assert.Equal({"BACnetSchedules 5.1200: Fan Pump", "BACnetCalendars 5.1200:",
                      "BACnetSchedules 6.300: Lights", "BACnetCalendars 6.300:"}, Collections(PressStart(f)))

        f.rb_Calendars.Checked = True
        Assert.Equal({"BACnetSchedules 5.1200:", "BACnetCalendars 5.1200: Holidays",
                      "BACnetSchedules 6.300:", "BACnetCalendars 6.300: Closures"}, Collections(PressStart(f)))
    End Sub

    <Fact>
    Public Sub MigrationRenamesListedSchedulesAndLogsTheOthers()
        Dim f As Form1 = OpenForm()
        f.chk_AzbilMigration.Checked = True
        f.tbx_AzbilFilePath.Text = Path.GetTempFileName()
        ' Only the row whose instance 1 matches the Fan schedule renames it, as
        ' Branch.Name.Schedule; the trailing empty line must add nothing to the log.
        File.WriteAllLines(f.tbx_AzbilFilePath.Text, {"Id,Branch,Site,Type,Instance,Name", "1,B1,S,SCH,1,Fan", "2,B2,S,SCH,9,Boiler", ""})
        ' Clearing the log keeps text from earlier tests on the shared form out of the comparison
        ' below.
        f.rtb_Logs.Clear()

        Assert.Equal({"BACnetSchedules 5.1200: B1.Fan.Schedule Pump", "BACnetCalendars 5.1200: Holidays",
                      "BACnetSchedules 6.300: Lights", "BACnetCalendars 6.300: Closures"}, Collections(PressStart(f)))
        ' Only Boiler, the listed row with no schedule of instance 9, is logged; Pump and Lights
        ' keep their names without a log line.
        Assert.Equal("Branch not found for: Boiler - Instance: 9" & vbCrLf, f.rtb_Logs.Text)
    End Sub

End Class
