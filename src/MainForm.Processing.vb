' Reads the geocache waypoints of a GPX file, optionally unpacked from a ZIP first, and saves each
' cache's images as JPEG files in a folder named after that file. ProcessGPX works in stages: it
' parses the waypoints into a keyed Collection and removes images of caches no longer listed. It
' then asks the web service for image URLs in batches and downloads, resizes, rotates and geotags
' the images. A hidden cachelist.dat in the output folder records the ids already handled, and the
' selection modes use it on later runs. The smaller helpers serve that run or the form's buttons
' and settings. Option Compare Text makes the =, InStr and Replace comparisons here
' case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Web

Imports ICSharpCode.SharpZipLib.Zip

Imports IxvoNia.PublicStuff

Imports mshtml
Imports System.Xml

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs one whole download pass. It reports progress through UpdateStatus and ends with
	''' FinishThread once the pass has started. It stops early when cancelFlag is set, either by a
	''' parse error or by Cancel in an error box.
	''' </summary>
	Private Sub ProcessGPX()
		'############################################################################################
		Dim outputDir As String
		'############################################################################################
		Dim gpxWPT As New Collection
		'############################################################################################
		Dim cache As cacheClass
		Dim cacheImage As cacheImageClass
		'############################################################################################
		Dim xReader As XmlReader
		Dim xReaderSettings As XmlReaderSettings
		Dim fileName() As String
		Dim index As Integer
		'############################################################################################
		Dim imageFileName As String
		Dim cacheListFileName As String
		Dim cacheList As String
		'############################################################################################
		Dim imageCount As Integer
		Dim imageIndex As Integer
		Dim earlierIndex As Integer
		Dim captionLen As Integer
		Dim idxFile As Integer
		Dim picName As String
		'############################################################################################
		Dim downloadCount As Integer
		'############################################################################################
		Dim urlLst As String
		Dim urlCntr As Integer
		Dim Cnt As Integer
		'############################################################################################
		Dim UpdateData As New UpdateStatusEventArgs
		'############################################################################################
		Dim inWaypoint As Boolean
		Dim attributeImagePath As String
		'############################################################################################
		If zipfile <> "" Then
			UnzipGPXFile(zipfile)
		End If
		' The trailing "\" lets cache ids and file names be appended directly to form paths.
		outputDir = outputPath & "\" & Path.GetFileNameWithoutExtension(gpxFile) & "\"
		If Not Directory.Exists(outputDir) Then
			Try
				MkDir(outputDir)
			Catch ex As Exception
				MsgBox(rpl(My.Resources.Message1019, outputDir), MsgBoxStyle.Exclamation)
				Exit Sub
			End Try
		End If
		' cancelFlag is checked at each cache in both loops below, so it must be cleared before
		' parsing.
		cancelFlag = False
		UpdateData.GUIEnabled = False
		UpdateData.boxText1 = ""
		UpdateData.boxText2 = ""
		UpdateData.boxText3 = ""
		UpdateData.boxText4 = My.Resources.Message1020
		UpdateData.progressCur = 0
		UpdateData.progressMax = 0
		UpdateStatus(Me, UpdateData)
		inWaypoint = False
		cache = New cacheClass
		cacheImage = New cacheImageClass
		xReaderSettings = New XmlReaderSettings
		' Fragment conformance and CheckCharacters = False let the reader accept input that is not
		' a strict single-root document or that holds invalid characters, without throwing.
		xReaderSettings.ConformanceLevel = ConformanceLevel.Fragment
		xReaderSettings.IgnoreWhitespace = True
		xReaderSettings.IgnoreComments = True
		xReaderSettings.CheckCharacters = False
		xReader = XmlReader.Create(gpxFile, xReaderSettings)
		Try
			Do While xReader.Read
				' inWaypoint is true only between wpt tags, so name, url and type elements outside a
				' waypoint are ignored.
				If LCase(xReader.Name) = "wpt" And xReader.NodeType = XmlNodeType.Element Then
					' Each waypoint starts from a fresh object, so no values carry over from the
					' previous cache.
					cache = New cacheClass
					inWaypoint = True
					If xReader.HasAttributes Then
						Do While xReader.MoveToNextAttribute
							If LCase(xReader.Name) = "lat" Then
								' Val reads the leading number with "." as decimal point whatever
								' the culture, and gives 0 for text that is not numeric.
								cache.lat = Val(xReader.Value)
							ElseIf LCase(xReader.Name) = "lon" Then
								cache.lon = Val(xReader.Value)
							End If
						Loop
					End If
				ElseIf LCase(xReader.Name) = "name" And inWaypoint = True Then
					cache.id = xReader.ReadString
				ElseIf LCase(xReader.Name) = "url" And inWaypoint = True Then
					cache.url = xReader.ReadString
				ElseIf LCase(xReader.Name) = "wpt" And xReader.NodeType = XmlNodeType.EndElement And inWaypoint = True Then
					inWaypoint = False
					' Only ids beginning with "GC" are kept. Under Option Compare Text, "gc" also
					' matches.
					If Mid(cache.id, 1, 2) = "GC" Then
						Try
							' The Collection is keyed by id, and a duplicate key throws. The first
							' waypoint with a given id therefore wins and later ones are dropped.
							gpxWPT.Add(cache, cache.id)
						Catch ex As Exception
							' do nothing
						End Try
					End If
				ElseIf LCase(xReader.Name) = "type" And inWaypoint = True Then
					cache.type = xReader.ReadString
				ElseIf (LCase(xReader.Name) = "groundspeak:logs" And xReader.NodeType = XmlNodeType.Element) Then
					' do nothing
				ElseIf (LCase(xReader.Name) = "groundspeak:logs" And xReader.NodeType = XmlNodeType.EndElement) Then
					' do nothing
				ElseIf LCase(xReader.Name) = "groundspeak:attribute" And xReader.NodeType = XmlNodeType.Element And xReader.HasAttributes Then
					' The reader's own GetAttribute is used here, not the form's helper below. An
					' inc value of "1" marks the attribute as included.
					cache.attributes.Add(New Attribute(CInt(Int(xReader.GetAttribute("id"))), xReader.GetAttribute("inc") = "1"))
				End If
			Loop
		Catch ex As Exception
			If showError Then
				MsgBox(rpl(My.Resources.Message1035, ex.Message), MsgBoxStyle.Exclamation)
			End If
			' A list read only in part ends the run as cancelled, before cleanup could delete the
			' images of the caches that were not read.
			cancelFlag = True
		Finally
			xReader.Close()
		End Try
		UpdateData.boxText1 = Trim(Str(gpxWPT.Count)) & " " & My.Resources.Message1021
		UpdateData.progressMax = gpxWPT.Count
		UpdateStatus(Me, UpdateData)
		' Deletes each .jpg whose text before the first "_" is not a listed id. For example,
		' GC12AB_Spoiler.jpg stays only if GC12AB was read. Names with no "_", or starting with
		' it, are never touched.
		If cleanupImg = 1 And Not cancelFlag Then
			UpdateData.boxText2 = My.Resources.Message1022
			UpdateStatus(Me, UpdateData)
			fileName = Directory.GetFiles(outputDir, "*.jpg")
			' For an empty folder the bounds are 0 to -1, so the loop does not run.
			For index = LBound(fileName) To UBound(fileName)
				imageFileName = Path.GetFileName(fileName(index))
				idxFile = InStr(imageFileName, "_", CompareMethod.Text)
				If idxFile > 1 Then
					If Not gpxWPT.Contains(Mid(imageFileName, 1, idxFile - 1)) Then
						Try
							Kill(fileName(index))
						Catch
						End Try
					End If
				End If
			Next
		End If
		' Counts every file in the folder, including cachelist.dat and attribute pictures.
		imageCount = Directory.GetFiles(outputDir).Length
		UpdateData.boxText2 = Trim(Str(imageCount)) & " " & My.Resources.Message1010
		UpdateStatus(Me, UpdateData)
		cacheListFileName = outputDir & "cachelist.dat"
		cacheList = ""
		If File.Exists(cacheListFileName) Then
			cacheList = File.ReadAllText(cacheListFileName)
		End If
		urlLst = ""
		urlCntr = 0
		' First pass: it draws attribute pictures and collects image URLs from the web service,
		' and it downloads nothing.
		For index = 1 To gpxWPT.Count
			cache = gpxWPT(index)
			UpdateData.progressCur = index
			UpdateData.boxText3 = Trim(Str(index)) & " - " & cache.id
			UpdateStatus(Me, UpdateData)
			If cancelFlag Then
				Exit For
			End If
			If createAttributes = 1 AndAlso cache.attributes.Count > 0 Then
				attributeImagePath = outputDir & cache.id & "_Attributes.jpg"
				If IsInOutputDir(outputDir, attributeImagePath) Then
					If File.Exists(attributeImagePath) Then
						File.Delete(attributeImagePath)
					End If
					' The attribute picture is 200×320 and is redrawn on every run, replacing the
					' old one.
					' GetFullPath gives GDI+ the "\" path in this system's form.
					With PaintAttributesImage(cache.attributes, 200, 320)
						.Save(Path.GetFullPath(attributeImagePath), Imaging.ImageFormat.Jpeg)
						.Dispose()
					End With
				End If
			End If
			'############################################################################################
			' cacheList holds one id a line, so an id counts as listed only as a whole line.
			If getAllFiles <> 2 AndAlso Not (selMode = 2 And InStr(vbCrLf & cacheList, vbCrLf & cache.id & vbCrLf, CompareMethod.Text) > 0) Then
				If InStr(vbCrLf & cacheList, vbCrLf & cache.id & vbCrLf, CompareMethod.Text) = 0 Then
					cacheList = cacheList & cache.id & vbCrLf
				End If
				'##########################################################################################
				If Not (selMode = 1 And CacheHasImages(outputDir, cache.id)) Then
					urlLst = urlLst + IIf(urlLst <> "", ",", "") + cache.id
					urlCntr += 1
					'##########################################################################################
				End If
			End If
			' Ids go to the web service in batches of up to 50. The batch is also sent at the last
			' cache, queued or skipped, so a partial batch is not left over.
			If urlCntr >= 50 Or (index = gpxWPT.Count And urlCntr > 0) Then
				Dim wsData() As WS_Geocache = WebService.GetGeocacheLiveData(urlLst, useCookie)
				If wsData IsNot Nothing Then
					For Each tmpCache As WS_Geocache In wsData
						If tmpCache.images IsNot Nothing AndAlso tmpCache.images.Count > 0 Then
							' The lookup uses referenceCode as the Collection key, so the service
							' is expected to return only ids from this batch.
							Dim gpxCache As cacheClass = gpxWPT(tmpCache.referenceCode)
							For Each tmpImage As WS_Image In tmpCache.images
								' An image already known by its URL is not added twice.
								cacheImage = gpxCache.getImageByURL(tmpImage.url)
								If cacheImage Is Nothing Then
									cacheImage = New cacheImageClass
									cacheImage.text = tmpImage.description
									cacheImage.url = tmpImage.url
									gpxCache.imageList.Add(cacheImage)
								End If
							Next
						End If
					Next
				End If
				urlLst = ""
				urlCntr = 0
				' For lists above 1500 caches, each batch is followed by a 1500 ms pause.
				If gpxWPT.Count > 1500 Then
					System.Threading.Thread.Sleep(1500)
				End If
			End If
			'############################################################################################
		Next
		' Second pass: it downloads the collected images, one cache at a time.
		For index = 1 To gpxWPT.Count
			cache = gpxWPT(index)
			UpdateData.progressCur = index
			UpdateData.boxText3 = Trim(Str(index)) & " - " & cache.id
			UpdateStatus(Me, UpdateData)
			downloadCount = 0
			If cancelFlag Then
				Exit For
			End If
			' A non-zero Count counts as True, so caches without images are skipped, along with
			' their delay.
			If cache.imageList.Count Then
				' Repeated captions get numbered suffixes so each image gets its own file name.
				' captionLen keeps the bare caption's length, so later matches replace the suffix
				' instead of stacking it. Three images titled "Spoiler" become "Spoiler", "Spoiler
				' (1)" and "Spoiler (2)".
				For imageIndex = 2 To cache.imageList.Count
					' imageList is zero-based, while imageIndex and earlierIndex are one-based.
					cacheImage = cache.imageList(imageIndex - 1)
					captionLen = Len(cacheImage.text)
					Cnt = 0
					For earlierIndex = 1 To imageIndex - 1
						If cacheImage.text = cache.imageList(earlierIndex - 1).text Then
							Cnt = Cnt + 1
							cacheImage.text = Mid(cacheImage.text, 1, captionLen) & " (" & Cnt.ToString & ")"
						End If
					Next
				Next
				For Each cacheImage In cache.imageList
					' This evaluates as (getAllFiles = 0) = False. Any non-zero getAllFiles
					' downloads every image, and 0 downloads only captions that isSpoilerImage
					' accepts.
					If getAllFiles = 0 = False OrElse isSpoilerImage(cacheImage.text) = True Then
						' The file name is the id, "_" and the HTML-decoded caption. In the
						' caption, ?, * and & are removed, : / \ < > and line breaks become
						' spaces, and " becomes '. The whole name is cut to 100 characters before
						' ".jpg". For GC12AB with caption "Spoiler: Box/Tree", this gives
						' GC12AB_Spoiler  Box Tree.jpg.
						picName = outputDir & Mid(cache.id & "_" & Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Replace(Trim(HttpUtility.HtmlDecode(cacheImage.text)), "?", ""), "*", ""), "&", ""), ":", " "), "/", " "), "\", " "), "<", " "), ">", " "), """", "'"), vbCrLf, " "), 1, 100) & ".jpg"
						' Existing files are not fetched again. The folder check keeps writes
						' inside outputDir even if the id or caption form a path leading out of
						' it.
						If File.Exists(picName) = False AndAlso IsInOutputDir(outputDir, picName) Then
							downloadCount += 1
							UpdateData.boxText3 = Str(index) & " - " & cache.id & " (" & Trim(Str(downloadCount)) & ")"
							UpdateStatus(Me, UpdateData)
							Try
								DownloadImage.ImageLocation = cacheImage.url
								' Load fetches ImageLocation synchronously. A failed fetch lands
								' in the outer Catch, and a failed save in the inner one.
								DownloadImage.Load()
								If spoilerMax_Active Then
									ResizeImageToMax()
								End If
								' Both modes turn by 270 degrees. Mode 1 makes landscape images
								' portrait, mode 2 makes portrait images landscape, and square
								' images are left as they are.
								If rotateImage = 1 AndAlso DownloadImage.Image.Width > DownloadImage.Image.Height Then
									DownloadImage.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
								ElseIf rotateImage = 2 AndAlso DownloadImage.Image.Height > DownloadImage.Image.Width Then
									DownloadImage.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
								End If
								Try
									DownloadImage.Image.Save(Path.GetFullPath(picName), Imaging.ImageFormat.Jpeg)
									DownloadImage.Image.Dispose()
									imageCount = imageCount + 1
									UpdateData.boxText2 = Trim(Str(imageCount)) & " " & My.Resources.Message1010
									UpdateStatus(Me, UpdateData)
									If addCoordinates = 1 Then
										AddGeoTagToImage(cache, picName)
									End If
								Catch ex As Exception
									If showError Then
										If MsgBox(rpl(My.Resources.Message1024, picName, cache.id, ex.Message), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
											' After Cancel, the remaining images of this cache are
											' still processed. The loop stops at the check after
											' them.
											cancelFlag = True
										End If
									End If
								End Try
							Catch ex As Exception
								If showError Then
									If MsgBox(rpl(My.Resources.Message1025, cacheImage.text, cache.id, ex.Message), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
										cancelFlag = True
									End If
								End If
							End Try
						End If
					End If
				Next
				If cancelFlag Then
					Exit For
				End If
				If dnlDelay > 0 Then
					' dnlDelay is in seconds and is applied only after caches that have images.
					System.Threading.Thread.Sleep(dnlDelay * 1000)
				End If
			End If
		Next
		Try
			' The hidden attribute is cleared first because WriteAllText cannot overwrite a hidden
			' file.
			File.SetAttributes(cacheListFileName, FileAttributes.Normal)
		Catch
		End Try
		Try
			' The list is written even after a cancel, so ids added before the cancel count as
			' handled on the next run.
			File.WriteAllText(cacheListFileName, cacheList)
			File.SetAttributes(cacheListFileName, FileAttributes.Hidden)
		Catch
		End Try
		UpdateData.GUIEnabled = True
		UpdateData.boxText4 = IIf(cancelFlag, My.Resources.Message1026, My.Resources.Message1013)
		UpdateStatus(Me, UpdateData)
		' The follow-up action chains only after a completed run, and only if its button is
		' enabled.
		If Not cancelFlag And startOption = 1 And Button2.Enabled Then
			Button2_Click(Nothing, New System.EventArgs)
		ElseIf Not cancelFlag And startOption = 2 And Button3.Enabled Then
			Button3_Click(Nothing, New System.EventArgs)
		End If
		FlushMemory()
		FinishThread(Me, EventArgs.Empty)
	End Sub

	''' <summary>
	''' Both paths are resolved to full form before comparing. A separator is appended so that
	''' C:\out\A does not accept C:\out\AB\x.jpg. A path that GetFullPath rejects gives False.
	''' </summary>
	Private Function IsInOutputDir(ByVal outputDir As String, ByVal filePath As String) As Boolean
		Try
			Dim baseFull As String = Path.GetFullPath(outputDir)
			If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
				baseFull &= Path.DirectorySeparatorChar
			End If
			Return Path.GetFullPath(filePath).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
		Catch
			Return False
		End Try
	End Function

	''' <summary>
	''' Any file named id_* counts as an image of the cache except its attribute picture, which is
	''' redrawn on every run.
	''' </summary>
	Private Function CacheHasImages(ByVal outputDir As String, ByVal id As String) As Boolean
		For Each fileStr As String In Directory.GetFiles(outputDir, id & "_*.*")
			If InStr(fileStr, "_Attributes.jpg", CompareMethod.Text) = 0 Then
				Return True
			End If
		Next
		Return False
	End Function

	''' <summary>
	''' The attribute's DBNull result becomes "". Other values are returned as they come.
	''' </summary>
	Private Function GetAttribute(ByVal element As IHTMLElement, ByVal attribute As String) As String
		If IsDBNull(element.getAttribute(attribute, 0)) = True Then
			Return ("")
		Else
			Return (element.getAttribute(attribute, 0))
		End If
	End Function

	''' <summary>
	''' A caption counts as a spoiler when it contains any term from spoilerText and none from
	''' spoilerExclude. With an empty spoilerText, nothing matches.
	''' </summary>
	Public Function isSpoilerImage(ByVal imageText As String) As Boolean
		Dim tValue As Boolean = False
		Dim searchText As String
		For Each searchText In spoilerText
			If InStr(LCase(imageText), searchText, CompareMethod.Text) > 0 Then
				tValue = True
				Exit For
			End If
		Next
		If Not tValue = True Then
			Return False
		End If
		For Each searchText In spoilerExclude
			If InStr(LCase(imageText), searchText, CompareMethod.Text) > 0 Then
				tValue = False
				Exit For
			End If
		Next
		Return tValue
	End Function

	''' <summary>
	''' Lets the user pick a folder, starting from the saved GPXPath setting. It returns "" on
	''' Cancel or when the chosen folder does not exist. The choice is saved before the existence
	''' check.
	''' </summary>
	Private Function GetGarminGPXDirectory() As String
		Dim fbd As New FolderBrowserDialog
		fbd.SelectedPath = GetSetting(registryApp, "Settings", "GPXPath")
		If fbd.SelectedPath <> "" And Not Directory.Exists(fbd.SelectedPath) Then
			If MsgBox(rpl(My.Resources.Message1014, fbd.SelectedPath), MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
				Return ""
			End If
		End If
		' ------------
		fbd.ShowNewFolderButton = False
		fbd.Description = My.Resources.Message1031 + IIf(fbd.SelectedPath <> "", " " & rpl(My.Resources.Message1016, fbd.SelectedPath), "")
		If fbd.ShowDialog() = DialogResult.Cancel Then
			Return ""
		End If
		SaveSetting(registryApp, "Settings", "GPXPath", fbd.SelectedPath)
		If Not Directory.Exists(fbd.SelectedPath) Then
			MsgBox(My.Resources.Message1017, MsgBoxStyle.Exclamation)
			Return ""
		Else
			Return (fbd.SelectedPath)
		End If
	End Function

	''' <summary>
	''' Button2 and Button3 need a GPX file, and Button3 also needs addCoordinates = 1. With
	''' deviceAnalyze = 1, Button2 also needs an available device with spoilerEnabled, and Button3
	''' an available device without it.
	''' </summary>
	Private Sub EnableButton()
		Button1.Enabled = gpxFile <> ""
		Button2.Enabled = Button1.Enabled
		Button3.Enabled = (Button1.Enabled And addCoordinates = 1)
		MysteryTrackerToolStripMenuItem.Enabled = gpxFile <> ""
		GeräteinformationAnzeigenToolStripMenuItem.Enabled = device.isAvailable
		ImageoffsetToolStripMenuItem.Enabled = (addCoordinates = 1)
		GPXInhaltAnzeigenToolStripMenuItem.Enabled = gpxFile <> ""
		If deviceAnalyze = 1 Then
			If Not device.isAvailable Or device.spoilerEnabled = False Then Button2.Enabled = False
			If Not device.isAvailable Or device.spoilerEnabled = True Then Button3.Enabled = False
		End If
	End Sub

	''' <summary>
	''' The ZIP branch does not check that gpxFile exists, since it is unpacked from the ZIP at run
	''' time. A GPX path that no longer exists is cleared.
	''' </summary>
	Private Sub ShowGPXFilename()
		If zipfile <> "" And gpxFile <> "" And File.Exists(zipfile) Then
			Label3.Text = zipfile
			Label4.Text = outputPath & "\" & Path.GetFileNameWithoutExtension(gpxFile) & "\"
			SaveSetting(registryApp, "Settings", "GPXFile", gpxFile)
			SaveSetting(registryApp, "Settings", "ZIPFile", zipfile)
		ElseIf gpxFile <> "" And File.Exists(gpxFile) Then
			Label3.Text = gpxFile
			Label4.Text = outputPath & "\" & Path.GetFileNameWithoutExtension(gpxFile) & "\"
			SaveSetting(registryApp, "Settings", "GPXFile", gpxFile)
			SaveSetting(registryApp, "Settings", "ZIPFile", "")
		ElseIf gpxFile <> "" Then
			Label3.Text = My.Resources.Message1027
			Label4.Text = "---"
			gpxFile = ""
		Else
			Label3.Text = My.Resources.Message1028
			Label4.Text = "---"
			gpxFile = ""
		End If
		mysteryTrackerFile = ""
	End Sub

	''' <summary>
	''' Writes the cache coordinates into the JPEG with exiftool.exe beside the program, and waits
	''' until it exits. A latitude or longitude of exactly 0 gets "S" or "W".
	''' </summary>
	Private Sub AddGeoTagToImage(ByVal cache As cacheClass, ByVal imageFile As String)
		Dim addCoordinateProcess As New ProcessStartInfo
		'############################################################################################
		addCoordinateProcess.FileName = Path.GetDirectoryName(Application.ExecutablePath) & "\exiftool.exe"
		' The latitude is lowered by offsetMode × 0.0001 degrees after taking its absolute value,
		' which moves it toward the equator. For example, 48.5 with offsetMode 2 gives 48.4998.
		' Str always writes "." as decimal point.
		addCoordinateProcess.Arguments = "" _
				 & """" & Trim(imageFile) & """" _
				 & " -GPS:GPSLatitudeRef=" & IIf(cache.lat > 0, "N", "S") _
				 & " -GPS:GPSLatitude=" & Trim(Str(Math.Abs(cache.lat) - offsetMode * 0.0001)) _
				 & " -GPS:GPSLongitudeRef=" & IIf(cache.lon > 0, "E", "W") _
				 & " -GPS:GPSLongitude=" & Trim$(Str(Math.Abs(cache.lon))) _
								 & " -GPS:GPSAltitudeRef=""Above Sea Level"" -GPS:GPSAltitude=0 -m -overwrite_original"
		addCoordinateProcess.CreateNoWindow = True
		addCoordinateProcess.WindowStyle = ProcessWindowStyle.Hidden
		Process.Start(addCoordinateProcess).WaitForExit()
	End Sub

	''' <summary>
	''' Shrinks the image, keeping its aspect ratio, so it fits within spoilerMax_X × spoilerMax_Y,
	''' and never enlarges it. For example, 1600×1200 with a limit of 800×800 gives ratio 1/max(2,
	''' 1.5) = 0.5, or 800×600.
	''' </summary>
	Private Sub ResizeImageToMax()
		Dim Ratio As Decimal
		Dim grphNew As Bitmap
		Dim grphOld As Bitmap
		If DownloadImage.Image.Width > spoilerMax_X Or DownloadImage.Image.Height > spoilerMax_Y Then
			Ratio = 1 / Math.Max(DownloadImage.Image.Width / spoilerMax_X, DownloadImage.Image.Height / spoilerMax_Y)
			grphOld = New Bitmap(DownloadImage.Image)
			grphNew = New Bitmap(CInt(grphOld.Width * Ratio), CInt(grphOld.Height * Ratio))
			With Graphics.FromImage(grphNew)
				.DrawImage(grphOld, 0, 0, grphNew.Width + 1, grphNew.Height + 1)
				.Dispose()
			End With
			grphOld.Dispose()
			' The old image is disposed before the control takes the new bitmap.
			DownloadImage.Image.Dispose()
			DownloadImage.Image = grphNew
		End If
	End Sub


	''' <summary>
	''' Appends a time-stamped line, with the id padded to 10 characters, to debuglog.txt beside the
	''' GPX file.
	''' </summary>
	Private Sub WriteDebugLog(ByVal cache As String, ByVal text As String)
		File.AppendAllText(Path.GetDirectoryName(gpxFile) & "\debuglog.txt", Format(Now, "dd.MM.yy HH:mm:ss.fff") & " " & cache.PadRight(10) & text & vbCrLf)
	End Sub

	''' <summary>
	''' Forces a collection, waits for finalizers, and on NT systems asks Windows to trim the
	''' process working set.
	''' </summary>
	Public Sub FlushMemory()
		GC.Collect()
		GC.WaitForPendingFinalizers()
		If (Environment.OSVersion.Platform = PlatformID.Win32NT) Then
			SetProcessWorkingSetSize(Process.GetCurrentProcess.Handle, -1, -1)
		End If
	End Sub

End Class
