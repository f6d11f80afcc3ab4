Option Strict Off
Option Explicit On

Imports Microsoft.Win32.Registry
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Ports
Imports System.Xml

''' <summary>
''' Writes objects and data tables to XML files and reads objects back. SaveToXML and
''' StoreTabletoXMLFile pass failures on to the caller; the others catch and ignore them. Every
''' file opened is closed again.
''' </summary>
Public Class XMLsaver

    Public Sub SaveObjectToXML(ByVal fname As String, ByRef obj As Object)
        Dim writer As StreamWriter

        writer = New StreamWriter(fname)

        ' The serializer is built from the runtime type of obj, so a derived object is written
        ' with its own members.
        Try
            Dim serializer As New System.Xml.Serialization.XmlSerializer(obj.GetType)
            serializer.Serialize(writer, obj)
            writer.Close()
        Catch ex As Exception
            writer.Close()
        End Try

    End Sub
    Public Sub SaveToXML(ByVal fname As String, ByRef obj As Object, ByRef t As Type)
        Dim writer As StreamWriter

        writer = New StreamWriter(fname)

        ' The serializer uses t rather than the runtime type, so obj must be an instance of t or
        ' of a type the serializer for t accepts.
        Try
            Dim serializer As New System.Xml.Serialization.XmlSerializer(t)
            serializer.Serialize(writer, obj)
            writer.Close()
        Catch ex As Exception
            writer.Close()
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' obj must already hold an instance: its runtime type picks the serializer, and on any failure
    ''' obj keeps its old value.
    ''' </summary>
    Public Sub RestoreXMLobject(ByVal fname As String, ByRef obj As Object)
        Try
            Dim serializer As New System.Xml.Serialization.XmlSerializer(obj.GetType)
            Using reader As New StreamReader(fname)
                obj = serializer.Deserialize(reader)
            End Using
        Catch ex As Exception

        End Try

    End Sub

    Public Sub StoreTabletoXMLFile(ByRef dt As System.Data.DataTable, ByVal fname As String)
        Using sw As StreamWriter = File.CreateText(fname)
            dt.WriteXml(sw)
            sw.Close()
        End Using
    End Sub
End Class
