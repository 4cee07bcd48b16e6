' Holds a shared list of multi-point symbols, shows their names on a form, finds them by name and
' saves or loads the whole list with BinaryFormatter. CreateOrUpdateForPoint does not use that
' list. It loads the symbol named by the point from an .msf file in the common Connect folder and
' hands the point to that symbol. When the name is blank, the file is missing or loading fails, it
' erases the entities the point recorded by handle and clears them. Read and write swallow every
' exception.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices


Public Class AJEBMultiPointSymbolManager

    Public Shared mutliSymbols As New List(Of BELVETECMultiPointSymbol)

    Sub New()

    End Sub


    Public Shared Sub populateMultiSymbols(ByRef curForm As AJEBfrmMultiPointSymbol)
        curForm.lstMultiSymbols.Items.Clear()

        ' Names are added in list order, and getMultiSymbol maps a selected name back to its
        ' object.
        For Each multi In mutliSymbols
            curForm.lstMultiSymbols.Items.Add(multi.Name)
        Next

    End Sub

    ''' <summary>
    ''' This is a linear search that returns the first symbol whose Name equals the argument, or
    ''' Nothing when no symbol matches.
    ''' </summary>
    Public Shared Function getMultiSymbol(name As String) As BELVETECMultiPointSymbol

        For Each a In mutliSymbols
            If a.Name = name Then Return a
        Next

        Return Nothing

    End Function


    Public Shared Sub CreateOrUpdateForPoint(ByVal curPoint As BELVETECCogoPoint)
        If curPoint Is Nothing Then Exit Sub

        ' A Nothing name becomes empty and the name is trimmed, so a name of only spaces also
        ' clears the point's symbol.
        Dim symName As String = If(curPoint.multiSymbolName, "").Trim()

        If String.IsNullOrEmpty(symName) Then
            DeleteHandles(curPoint.multiSymbolHandles)
            curPoint.multiSymbolHandles.Clear()
            Exit Sub
        End If


        ' No separator is added before "Connect", so commonFolder must end with one: "...\Common\"
        ' and "Tree" give "...\Common\Connect\Tree.msf".
        Dim filePath1 As String = IO.Path.Combine(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect", symName & ".msf")

        If Not IO.File.Exists(filePath1) Then

            DeleteHandles(curPoint.multiSymbolHandles)
            curPoint.multiSymbolHandles.Clear()
            Exit Sub
        End If

        Dim curSym As BELVETECMultiPointSymbol = BELVETECMultiPointSymbol.LoadFromMsf(filePath1)

        If curSym Is Nothing Then

            DeleteHandles(curPoint.multiSymbolHandles)
            curPoint.multiSymbolHandles.Clear()
            Exit Sub
        End If

        ' The trimmed name is stored back on the point.
        curPoint.multiSymbolName = symName

        curSym.CreateOrUpdateForPoint(curPoint)
    End Sub

    ''' <summary>
    ''' Each handle is a hexadecimal string. All erasures run in one locked transaction on the
    ''' active document.
    ''' </summary>
    Private Shared Sub DeleteHandles(ByVal handles1 As List(Of String))
        If handles1 Is Nothing OrElse handles1.Count = 0 Then Exit Sub

        Try
            Dim doc As Document = Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database

            Using doclock As DocumentLock = doc.LockDocument()
                Using tr As Transaction = db.TransactionManager.StartTransaction()
                    For Each h In handles1
                        ' The inner Try skips only the failing handle, such as bad hex or a handle
                        ' with no object, and the loop goes on.
                        If String.IsNullOrWhiteSpace(h) Then Continue For
                        Try
                            ' For example, "1A3" becomes 419.
                            Dim longVal As Long = Convert.ToInt64(h, 16)
                            Dim handleObj As New Autodesk.AutoCAD.DatabaseServices.Handle(longVal)

                            Dim Id As ObjectId
                            If db.TryGetObjectId(handleObj, Id) AndAlso Not Id.IsNull Then
                                Dim obj As DBObject = tr.GetObject(Id, OpenMode.ForWrite, False)
                                obj?.Erase()
                            End If
                        Catch
                        End Try
                    Next

                    ' The commit comes after the loop, so all good erasures are saved together.
                    ' The outer Catch covers failures such as having no active document.
                    tr.Commit()
                End Using
            End Using

        Catch
        End Try
    End Sub


    Public Shared Sub createUpdateMultiSymbols()

    End Sub

    Public Shared Sub read(ByVal filePath As String)

        Try

            If IO.File.Exists(filePath) Then

                Dim bf As New BinaryFormatter
                bf.Binder = New SearchAssembliesBinder(Reflection.Assembly.GetExecutingAssembly(), True)
                Dim fs As Stream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)

                ' The loaded list replaces the current one. If deserializing throws, the earlier
                ' list stays.
                mutliSymbols = CType(bf.Deserialize(fs), List(Of BELVETECMultiPointSymbol))
                If mutliSymbols Is Nothing Then mutliSymbols = New List(Of BELVETECMultiPointSymbol)

                fs.Close()
            End If
        Catch ex As Exception
        End Try

    End Sub

    Public Shared Sub write(ByVal filePath As String)
        Try
            Dim bf As New BinaryFormatter
            ' FileMode.Create overwrites any existing file with the current list.
            Dim fs As Stream = New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
            bf.Serialize(fs, mutliSymbols)
            fs.Close()
        Catch ex As Exception
        End Try

    End Sub

End Class
