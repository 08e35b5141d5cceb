' Reads a comma-separated export, groups its schedule and calendar rows by network and device, and
' writes them as XML collections beside the input file. btn_Start_Click fills dic_Devices first,
' because the optional branch-file pass that follows uses GetSchedule to search those devices and
' rewrite schedule ids. Only after both passes is xdoc reset and rebuilt from dic_Devices, then
' saved. The dictionary and xdoc are shared by these methods and rebuilt on every Start.
Imports System.IO
Imports System.Xml

Public Class Form1

    ''' <summary>
    ''' Keyed by net and device joined with a dot, e.g. NET 5 and DEVICE 1200 give "5.1200"; later
    ''' rows with the same key add to the existing Device.
    ''' </summary>
    Dim dic_Devices As New Dictionary(Of String, Device)
    Public xdoc As New XmlDocument

    ''' <summary>
    ''' Column positions in a BACSCHED row; calendar rows lack the ASSOC column, so their NET,
    ''' DEVICE and INSTANCE sit one column earlier.
    ''' </summary>
    Enum SCH_LineFields
        TYPE = 0
        NAME = 1
        DESCR_0 = 2
        DESCR_1 = 3
        ASSOC = 4
        NET = 5
        DEVICE = 6
        INSTANCE = 7
    End Enum

    Enum CAL_LineFields
        TYPE = 0
        NAME = 1
        DESCR_0 = 2
        DESCR_1 = 3
        NET = 4
        DEVICE = 5
        INSTANCE = 6
    End Enum

    ''' <summary>
    ''' These are column indexes in the branch file.
    ''' </summary>
    Enum Branch_LineFields
        BRANCH = 1
        INSTANCE = 4
        NAME = 5
    End Enum

    Private Sub btn_OpenFile_Click(sender As Object, e As EventArgs) Handles btn_OpenFile.Click

        dlg_OpenFile.FileName = "Schedules.dat"

        If dlg_OpenFile.ShowDialog() = DialogResult.OK Then
            tbx_Path.Text = dlg_OpenFile.FileName
        End If

    End Sub

    Private Sub btn_Start_Click(sender As Object, e As EventArgs) Handles btn_Start.Click

        ' Without clearing, a second Start would merge new rows into devices left from the
        ' previous run.
        dic_Devices.Clear()

        Dim sr As StreamReader = My.Computer.FileSystem.OpenTextFileReader(tbx_Path.Text)
        Dim _line() As String
        Dim _key As String
        Dim _collection As XmlNode
        Dim _sched As XmlNode

        Try
            While Not sr.EndOfStream

                ' Rows whose first field is neither BACSCHED nor BACCAL fall through the Select
                ' and are ignored; a matching row with too few fields throws when a missing column
                ' is indexed.
                _line = Split(sr.ReadLine, ",")

                Select Case _line(SCH_LineFields.TYPE)

                    Case "BACSCHED"

                        If rb_All.Checked Or rb_Schedules.Checked Then

                            ' A new Device is built even when the key already exists; in that case
                            ' it is dropped and the row is added to the stored Device instead.
                            Dim _newDevice As New Device
                            _newDevice.Net = _line(SCH_LineFields.NET)
                            _newDevice.DeviceId = _line(SCH_LineFields.DEVICE)
                            _newDevice.AddSchedule(_line(SCH_LineFields.NAME), _line(SCH_LineFields.DESCR_0), _line(SCH_LineFields.INSTANCE), _line(SCH_LineFields.ASSOC))

                            _key = _line(SCH_LineFields.NET) & "." & _line(SCH_LineFields.DEVICE)

                            If Not dic_Devices.ContainsKey(_key) Then

                                dic_Devices.Add(_key, _newDevice)

                            Else

                                dic_Devices(_key).AddSchedule(_line(SCH_LineFields.NAME), _line(SCH_LineFields.DESCR_0), _line(SCH_LineFields.INSTANCE), _line(SCH_LineFields.ASSOC))

                            End If

                        End If

                    Case "BACCAL"

                        If rb_All.Checked Or rb_Calendars.Checked Then

                            ' Same merge as for schedules, but the calendar carries no association
                            ' column.
                            Dim _newDevice As New Device
                            _newDevice.Net = _line(CAL_LineFields.NET)
                            _newDevice.DeviceId = _line(CAL_LineFields.DEVICE)
                            _newDevice.AddCalendar(_line(CAL_LineFields.NAME), _line(CAL_LineFields.DESCR_0), _line(CAL_LineFields.INSTANCE))

                            _key = _line(CAL_LineFields.NET) & "." & _line(CAL_LineFields.DEVICE)

                            If Not dic_Devices.ContainsKey(_key) Then

                                dic_Devices.Add(_key, _newDevice)

                            Else

                                dic_Devices(_key).AddCalendar(_line(CAL_LineFields.NAME), _line(CAL_LineFields.DESCR_0), _line(CAL_LineFields.INSTANCE))

                            End If

                        End If

                End Select

            End While
        Finally
            ' Closing in Finally releases the file even when a short row throws mid-loop.
            sr.Close()
        End Try

        'Update schedule ID when renamed in Azbil Project

        If chk_AzbilMigration.Checked Then

            sr = My.Computer.FileSystem.OpenTextFileReader(tbx_AzbilFilePath.Text)
            ' Discards the header row of the branch file.
            sr.ReadLine()

            While Not sr.EndOfStream

                _line = Split(sr.ReadLine, ",")
                ' A blank or short row, such as a trailing empty line, has no schedule to rename.
                If _line.Length <= Branch_LineFields.NAME Then Continue While
                ' Returns the first schedule across all devices whose key equals the instance
                ' column and whose id attribute equals the name column.
                _sched = GetSchedule(_line(Branch_LineFields.INSTANCE), _line(Branch_LineFields.NAME))

                ' GetSchedule signals no match with a new element named NULL rather than Nothing.
                If _sched.Name <> "NULL" Then
                    ' E.g. branch "B2" and id "AHU1" become "B2.AHU1.Schedule"; the id then no
                    ' longer equals the name, so a repeated row cannot match it again.
                    _sched.Attributes("id").Value = _line(Branch_LineFields.BRANCH) & "." & _sched.Attributes("id").Value & ".Schedule"
                Else
                    rtb_Logs.AppendText("Branch not found for: " & _line(Branch_LineFields.NAME) & " - Instance: " & _line(Branch_LineFields.INSTANCE) & vbCrLf)
                    Console.WriteLine("Branch not found for: " & _line(Branch_LineFields.NAME) & " - Instance: " & _line(Branch_LineFields.INSTANCE))
                End If

            End While

            sr.Close()

        End If

        'To begin with, the main node MUST be removed. It will be entirely written aftwards
        xdoc.LoadXml("<Import><Group customRef='Communication'></Group></Import>")

        ' Each device yields two Collection elements under the Group, schedules then calendars,
        ' both with the device key as id, even when one of them is empty.
        For Each item As KeyValuePair(Of String, Device) In dic_Devices

            'For each device, make its Collection of schedules
            _collection = xdoc.DocumentElement.ChildNodes(0).AppendChild(xdoc.CreateElement("Collection"))
            _collection.Attributes.Append(xdoc.CreateAttribute("type")).Value = "BACnetSchedules"
            _collection.Attributes.Append(xdoc.CreateAttribute("id")).Value = item.Key

            'Schedules
            For Each _val As KeyValuePair(Of String, XmlNode) In item.Value.Schedules
                _collection.AppendChild(_val.Value)
            Next

            _collection = xdoc.DocumentElement.ChildNodes(0).AppendChild(xdoc.CreateElement("Collection"))
            _collection.Attributes.Append(xdoc.CreateAttribute("type")).Value = "BACnetCalendars"
            _collection.Attributes.Append(xdoc.CreateAttribute("id")).Value = item.Key

            'Calendars
            For Each _val As KeyValuePair(Of String, XmlNode) In item.Value.Calendars
                _collection.AppendChild(_val.Value)
            Next

        Next

        ' Written as Schedules.xml in the input file's folder, replacing any earlier output there.
        xdoc.Save(My.Computer.FileSystem.GetFileInfo(tbx_Path.Text).DirectoryName & "\Schedules.xml")
    End Sub

    ''' <summary>
    ''' Linear search over every schedule of every device for each branch row.
    ''' </summary>
    Private Function GetSchedule(sInstance As String, sName As String) As XmlNode

        For Each _item As KeyValuePair(Of String, Device) In dic_Devices
            For Each _sch As KeyValuePair(Of String, XmlNode) In _item.Value.Schedules
                If _sch.Key = sInstance And _sch.Value.Attributes("id").Value = sName Then
                    Return _sch.Value
                End If
            Next
        Next

        Return xdoc.CreateElement("NULL")

    End Function

    Private Sub chk_AzbilMigration_CheckedChanged(sender As Object, e As EventArgs) Handles chk_AzbilMigration.CheckedChanged
        ' The branch-file path and its browse button are shown only while migration is checked.
        tbx_AzbilFilePath.Visible = chk_AzbilMigration.Checked
        btn_AzbilOpenFile.Visible = chk_AzbilMigration.Checked
    End Sub

    Private Sub btn_AzbilOpenFile_Click(sender As Object, e As EventArgs) Handles btn_AzbilOpenFile.Click

        ' Shares dlg_OpenFile with the main picker, so the suggested name is set before each
        ' opening.
        dlg_OpenFile.FileName = "Schedules.txt"

        If dlg_OpenFile.ShowDialog() = DialogResult.OK Then
            tbx_AzbilFilePath.Text = dlg_OpenFile.FileName
        End If
    End Sub

End Class
