' Stand-in for the CAD host program's automation library (PCBI.Automation), which is not to be had.
' It holds windows, jobs, steps and layers in memory, writes nothing to disk and shows no screen;
' only the members that the demo calls are here. Gerber files are read for real (RS-274X).

Public Enum IObjectType
    Pad
    Line
    Arc
    Surface
End Enum

Public Class IAutomation

    ' The stand-in has no host program to start.
    Public Shared Sub IAutomationInit()
    End Sub

    ' The window lives in memory whatever the two flags say.
    Public Shared Function CreateNewPCBIWindow(visible As Boolean, keepOpen As Boolean) As IPCBIWindow
        Return New IPCBIWindow()
    End Function
End Class

Public Class IPCBIWindow
    Private jobs As New Dictionary(Of String, Dictionary(Of String, IStep))
    Private openJob As Dictionary(Of String, IStep)

    Public Function CreateNewJobDirectory(path As String, jobName As String, stepName As String) As String
        jobs(path) = New Dictionary(Of String, IStep) From {{stepName, New IStep()}}
        Return path
    End Function

    Public Sub LoadODBJob(path As String)
        openJob = jobs(path)
    End Sub

    Public Function GetStep(name As String) As IStep
        Dim found As IStep = Nothing
        If openJob IsNot Nothing Then openJob.TryGetValue(name, found)
        Return found
    End Function
End Class

Public Class IStep
    Private layers As New Dictionary(Of String, ILayer)

    ' Adds the file as a layer named after the file's name; the flag is not used here.
    Public Function AddGerberLayer(fileName As String, setting As Boolean) As String
        Dim name As String = Path.GetFileName(fileName)
        layers(name) = New ILayer(ReadGerber(File.ReadAllText(fileName)))
        Return name
    End Function

    Public Function GetLayer(name As String) As ILayer
        Return layers(name)
    End Function

    ' One object for each graphics object of the file, in file order.
    Private Shared Function ReadGerber(text As String) As List(Of IObject)
        Dim objects As New List(Of IObject)
        Dim circular As Boolean = False
        Dim inRegion As Boolean = False
        Dim parts() As String = text.Split("%"c)
        ' The odd parts lie between '%' and hold extended commands, which make no objects.
        For i As Integer = 0 To parts.Length - 1 Step 2
            For Each block As String In parts(i).Split("*"c)
                block = Regex.Replace(block, "\s", "")
                If block = "M02" Then Return objects
                Dim g As Match = Regex.Match(block, "^G0*(\d+)")
                Dim gCode As String = If(g.Success, g.Groups(1).Value, "")
                If gCode = "4" Then Continue For ' G04 is a comment
                If gCode = "1" Then circular = False
                If gCode = "2" OrElse gCode = "3" Then circular = True
                If gCode = "36" Then
                    inRegion = True
                    objects.Add(New IObject(IObjectType.Surface))
                End If
                If gCode = "37" Then inRegion = False
                Dim d As Match = Regex.Match(block, "D0*(\d+)$")
                If Not d.Success Then Continue For
                If d.Groups(1).Value = "3" Then objects.Add(New IObject(IObjectType.Pad))
                If d.Groups(1).Value = "1" AndAlso Not inRegion Then
                    objects.Add(New IObject(If(circular, IObjectType.Arc, IObjectType.Line)))
                End If
            Next
        Next
        Return objects
    End Function
End Class

Public Class ILayer
    Private objects As List(Of IObject)

    Public Sub New(objects As List(Of IObject))
        Me.objects = objects
    End Sub

    Public Function GetAllLayerObjects() As List(Of IObject)
        Return objects
    End Function
End Class

Public Class IObject
    Private objectType As IObjectType

    Public Sub New(objectType As IObjectType)
        Me.objectType = objectType
    End Sub

    Public Function Type() As IObjectType
        Return objectType
    End Function
End Class
