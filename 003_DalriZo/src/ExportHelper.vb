' Reads the current result from gSearchDB as a DataTable and writes the same seven columns of
' every row in one of three formats, chosen by the export type. Every cell first passes through
' Text, so empty values, dates and numbers look alike in CSV, Excel and XML. Any exception while
' reading or writing is caught in Export and reported through ExpHelper with a fixed note; the
' caller gets no result back.
Imports System.IO
Imports System.Text
Imports System.Xml

''' <summary>
''' Writes the rows of the current result (gSearchDB) to a file: CSV, Excel (SpreadsheetML, which
''' Excel opens as a workbook) or XML. The enum order is the order of dlgExport's filter.
''' </summary>
Public Class ExportHelper

    Public Enum EnumExportType
        CSV
        Excel
        XML
    End Enum

    ''' <summary>
    ''' Columns written, in this order.
    ''' </summary>
    Private Shared ReadOnly Columns As String() = {"DupeGroupID", "FileName", "FolderPath", "FileSize", "ModDate", "Marked", "Hash"}

    Public Shared Sub Export(ByVal fileName As String, ByVal type As EnumExportType)
        Try
            Dim table As DataTable = gSearchDB.GetResultTable()
            ' A type outside the three values matches no Case, so nothing is written and no error
            ' is shown.
            Select Case type
                Case EnumExportType.CSV
                    WriteCsv(fileName, table)
                Case EnumExportType.Excel
                    WriteExcel(fileName, table)
                Case EnumExportType.XML
                    WriteXml(fileName, table)
            End Select
        Catch ex As Exception
            ExpHelper.ErrorReport(ex, "Error exporting results.")
        End Try
    End Sub

    ''' <summary>
    ''' Nothing and DBNull give an empty cell, and dates use one fixed pattern. Other values use the
    ''' invariant culture, so 1234.5 is written as "1234.5" whatever the user's locale.
    ''' </summary>
    Private Shared Function Text(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss")
        Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Sub WriteCsv(ByVal fileName As String, ByVal table As DataTable)
        ' Append is False, so an existing file is replaced. Encoding.UTF8 writes a byte order mark
        ' ahead of the header.
        Using w As New StreamWriter(fileName, False, Encoding.UTF8)
            w.WriteLine(String.Join(",", Columns))
            For Each row As DataRow In table.Rows
                Dim cells As New List(Of String)
                For Each c As String In Columns
                    ' Every cell is quoted, and quotes inside a value are doubled, so a name a"b
                    ' is written as "a""b". row(c) throws when the result table lacks a listed
                    ' column, and Export then reports the error.
                    cells.Add("""" & Text(row(c)).Replace("""", """""") & """")
                Next
                w.WriteLine(String.Join(",", cells.ToArray))
            Next
        End Using
    End Sub

    Private Shared Sub WriteExcel(ByVal fileName As String, ByVal table As DataTable)
        Const ss As String = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim settings As New XmlWriterSettings
        settings.Indent = True
        Using w As XmlWriter = XmlWriter.Create(fileName, settings)
            ' The mso-application instruction marks the XML file as an Excel sheet, so Windows can
            ' open it in Excel.
            w.WriteProcessingInstruction("mso-application", "progid=""Excel.Sheet""")
            w.WriteStartElement("Workbook", ss)
            ' Declaring the ss prefix on the root makes the namespaced attributes below appear as
            ' ss:Name and ss:Type.
            w.WriteAttributeString("xmlns", "ss", Nothing, ss)
            w.WriteStartElement("Worksheet", ss)
            w.WriteAttributeString("Name", ss, "DalriZo")
            w.WriteStartElement("Table", ss)
            WriteExcelRow(w, ss, Columns)
            For Each row As DataRow In table.Rows
                Dim cells As New List(Of String)
                For Each c As String In Columns
                    cells.Add(Text(row(c)))
                Next
                WriteExcelRow(w, ss, cells.ToArray)
            Next
            ' These three calls close Table, Worksheet and Workbook, in that order.
            w.WriteEndElement()
            w.WriteEndElement()
            w.WriteEndElement()
        End Using
    End Sub

    Private Shared Sub WriteExcelRow(ByVal w As XmlWriter, ByVal ss As String, ByVal cells As String())
        w.WriteStartElement("Row", ss)
        For Each c As String In cells
            w.WriteStartElement("Cell", ss)
            w.WriteStartElement("Data", ss)
            ' Every cell is typed String, so Excel keeps sizes and IDs as text and not as numbers.
            w.WriteAttributeString("Type", ss, "String")
            w.WriteString(c)
            w.WriteEndElement()
            w.WriteEndElement()
        Next
        w.WriteEndElement()
    End Sub

    Private Shared Sub WriteXml(ByVal fileName As String, ByVal table As DataTable)
        Dim settings As New XmlWriterSettings
        settings.Indent = True
        Using w As XmlWriter = XmlWriter.Create(fileName, settings)
            w.WriteStartElement("DalriZoResult")
            For Each row As DataRow In table.Rows
                w.WriteStartElement("File")
                For Each c As String In Columns
                    ' Each column becomes a child element named after it, so the names in Columns
                    ' must stay valid XML names.
                    w.WriteElementString(c, Text(row(c)))
                Next
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End Using
    End Sub

End Class
