' Turns a numeric context-menu command index into a fixed descriptor holding the command number to
' send, a third parameter, a display string and an image index. Each constructor passes its index
' to GetSendFLCommand, which fills the private structure once; the read-only properties and
' ToString only read it afterwards. Most indices come from a hard-coded Select Case table, while
' indices above 10000 are handed to DataStub.Data_GetRightClickMenuInfo. An index with no entry
' still yields an item, with command 0, third parameter 0, an empty string and image -1.
Option Strict Off
Option Explicit On

Public Class FLContextMenuItem

	''' <summary>
	''' Written only by GetSendFLCommand during construction, through its ByRef parameter, so every
	''' property reflects the index given to New and never changes later.
	''' </summary>
	Private mMenuItemInfo As MENU_ITEM_INFO

	''' <summary>
	''' Plain value record of one menu entry; CommandIndex keeps the caller's index even when no
	''' command matches it.
	''' </summary>
	Private Structure MENU_ITEM_INFO
		Dim CommandIndex As Integer
		Dim MenuString As String
		Dim FLCommand As Integer
		Dim FLThirdParam As Integer
		Dim ImageIndex As Integer
	End Structure

	''' <summary>
	''' The Boolean from GetSendFLCommand is ignored, so an index that maps to no command still
	''' creates an item; callers check Command to tell these apart.
	''' </summary>
	Public Sub New(ByVal CommandIndex As Integer)
		GetSendFLCommand(CommandIndex, mMenuItemInfo)
	End Sub
	''' <summary>
	''' CInt runs outside the Try in GetSendFLCommand, so a string that cannot be converted, such as
	''' "abc", throws out of this constructor instead of reaching HandleError.
	''' </summary>
	Public Sub New(ByVal CommandIndex As String)
		GetSendFLCommand(CInt(CommandIndex), mMenuItemInfo)
	End Sub
	
	Public ReadOnly Property CommandIndex() As Integer
		Get
			CommandIndex = mMenuItemInfo.CommandIndex
		End Get
	End Property
	
	Public ReadOnly Property Command() As Integer
		Get
			Command = mMenuItemInfo.FLCommand
		End Get
	End Property
	
	Public ReadOnly Property ThirdParam() As Integer
		Get
			' Is 1 for entries that set it in the table, for example 300, 530 or 545, and 0 for
			' the rest unless the data-stub lookup leaves another value.
			ThirdParam = mMenuItemInfo.FLThirdParam
		End Get
	End Property
	
	Public ReadOnly Property DisplayStr() As String
		Get
			DisplayStr = mMenuItemInfo.MenuString
		End Get
	End Property
	
	Public ReadOnly Property ImageIndex() As Integer
		Get
			' -1 means no image; the table uses 0 as a real image index for 798.
			ImageIndex = mMenuItemInfo.ImageIndex
		End Get
	End Property
	
	Public Overrides Function ToString() As String
		' Returns the display string, so a list or menu control that shows objects through
		' ToString displays the label directly.
		ToString = mMenuItemInfo.MenuString
	End Function
	
	''' <summary>
	''' Returns True only when the resolved command is positive, so separators (-1) and image-only
	''' or empty entries (0) give False; the structure is filled in every case that reaches the end
	''' of the Try.
	''' </summary>
	Private Function GetSendFLCommand(ByVal CmdIndex As Integer, ByRef MenuInfo As MENU_ITEM_INFO) As Boolean
		Try
			Dim ThirdParam As Integer
			Dim FLCommand, ImageIndex As Integer
			Dim DisplayStr As String

			' Defaults for an index with no table entry; they are also what an empty Case leaves
			' behind.
			ThirdParam = 0
			DisplayStr = ""
			FLCommand = 0
			ImageIndex = -1			' -1 is no image

			' Visual Basic Select Case never falls through, so an empty Case such as 258 ends the
			' lookup at once and keeps the defaults instead of taking the next case's values.
			Select Case CmdIndex

				Case 257
					FLCommand = 103				  'FL_REDRAW
					DisplayStr = "Redraw"
					ImageIndex = 81			  'bmp25
				' Indices 258 to 262 have no body and resolve to command 0, an empty label and no
				' image.
				Case 258
				Case 259

				Case 260

				Case 261

				Case 262

				Case 263
					FLCommand = 23			  'PAN
					DisplayStr = "Pan"
					ImageIndex = 50			  'bmp26

				Case 264
					FLCommand = 12			  'ZOOM_IN
					DisplayStr = "Zoom In"
					ImageIndex = 95			  'bmp11

				Case 265
					FLCommand = 13			  'ZOOM_OUT
					DisplayStr = "Zoom Out"
					ImageIndex = 97			  'bmp63

				Case 266
					FLCommand = 10			  'ZOOM_EXTENTS
					DisplayStr = "Zoom Extents"
					ImageIndex = 94			  'bmp12

				Case 267
					FLCommand = 66			  'ZOOM_LIMITS
					DisplayStr = "Zoom Limits"
					ImageIndex = 96			  'bmp59

				Case 268
					FLCommand = 65			  'ZOOM_PREV
					DisplayStr = "Zoom Previous"
					ImageIndex = 98			  'bmp64

				Case 270
					FLCommand = 14			  'LAYER_MENU
					DisplayStr = "Layers..."
					ImageIndex = 44			  'bmp1

				Case 271
					FLCommand = 21			  'VIEWPOINT_MENU
					DisplayStr = "View Point"
					ImageIndex = 93			  'bmp10
				Case 272
					FLCommand = 116
					DisplayStr = "Associated files"
					ImageIndex = 2
				Case 273
					FLCommand = 94			  'LINE
					DisplayStr = "Line"
					ImageIndex = 71			  'bmp17

				Case 274
					FLCommand = 73			  'LEADER_POINT
					DisplayStr = "Leader"
					ImageIndex = 70			  'bmp18

				Case 275
					FLCommand = 95			  'BOX
					DisplayStr = "Box"
					ImageIndex = 58			  'bmp20

				Case 276
					FLCommand = 213			  'ARC_3_POINTS
					DisplayStr = "Arc: 3 point"
					ImageIndex = 55			  'bmp69

				Case 277
					FLCommand = 118			  'ARC_POINT
					DisplayStr = "Arc: Center point"
					ImageIndex = 56			  'bmp22

				Case 278
					FLCommand = 214			  'ARC_SRE
					DisplayStr = "Arc: Start, End, Radius"
					ImageIndex = 57			  'bmp68

				Case 279
					FLCommand = 96			  'CIRCLE
					DisplayStr = "Circle"
					ImageIndex = 60			  'bmp23

				Case 280
					FLCommand = 99			  'NOTE
					DisplayStr = "Note"
					ImageIndex = 72			  'bmp16

				Case 281
					' bmp74
					FLCommand = 119			  'POLYLINE
					DisplayStr = "Polyline"
					ImageIndex = 76

				Case 282
					FLCommand = 120			  'CLOUD
					DisplayStr = "Cloud"
					ImageIndex = 61			  'bmp30

				Case 283
					FLCommand = 98			  'SKETCH
					DisplayStr = "Sketch"
					ImageIndex = 78			  'bmp29

				Case 284
					FLCommand = 209			  'REDLINE_STICKY
					DisplayStr = "Sticky Note"
					ImageIndex = 79			  'bmp70

				Case 285
					FLCommand = 148			  'HATCH
					DisplayStr = "Hatch"
					ImageIndex = 68			  'bmp27

				Case 286
					FLCommand = 210			  'FILL
					DisplayStr = "Fill"
					ImageIndex = 67			  'bmp50

				Case 287
					FLCommand = 226			  'COPY_REDLINE_ENTITY
					DisplayStr = "Copy Redline Entity"

				Case 288
					FLCommand = 97			  'REDLINE_EDIT
					DisplayStr = "Edit Redline Entity"

				Case 289
					FLCommand = 75			  'MOVE_REDLINE_ENTITY
					DisplayStr = "Move Redline Entity"

				Case 290
					FLCommand = 76			  'DELETE_REDLINE_ENTITY
					DisplayStr = "Delete Redline Entity"

				Case 291
					FLCommand = 228			  'REDLINE_LAYER_CHANGE
					DisplayStr = "Redline Layer Change"

				Case 292
					FLCommand = 100			  'DELETE_REDLINE_FILE
					DisplayStr = "Delete Redline File"
					ImageIndex = 64			  'bmp41

				Case 293
					FLCommand = 102			  'FILE_PREFERENCES
					DisplayStr = "Redline File Preferences"
					ImageIndex = 66			  'bmp43

				Case 294
					FLCommand = 105			  'BOX_LINK
					DisplayStr = "Box Link"
					ImageIndex = 31			  'bmp52

				Case 295
					FLCommand = 168			  'POLYLINE
					DisplayStr = "PLine Link"
					ImageIndex = 37			  'bmp48

				Case 296
					FLCommand = 106			  'DELETE_LINK_ENTITY
					DisplayStr = "Delete Link Entity"

				Case 297
					FLCommand = 107			  'MOVE_LINK_ENTITY
					DisplayStr = "Move Link Entity"

				Case 298
					FLCommand = 108			  'RESIZE_LINK_ENTITY
					DisplayStr = "Resize Link Entity"

				Case 299
					FLCommand = 109			  'LINK_ENTITY_EDIT
					DisplayStr = "Edit Link Entity"

				Case 300
					FLCommand = 164			  ' SHOW_HIDDEN_LINKS
					' The third parameter travels with the command number; here it is set to 1
					' alongside command 164.
					ThirdParam = 1			'  True
					DisplayStr = "Show Hidden Links"
					ImageIndex = 40			  'bmp4

				Case 301
					' Separator

				Case 513
					FLCommand = 111			  'DELETE_LINK_FILE
					DisplayStr = "Delete Link File"
					ImageIndex = 34			  'bmp55

				Case 514
					FLCommand = 167			  'GO_TO_FIRST_LINK
					DisplayStr = "Go to First Link"
					ImageIndex = 101		  'bmp42

				Case 515
					FLCommand = 104			  'GO_TO_PREVIOUS_LINK
					DisplayStr = "Go to Previous Link"
					ImageIndex = 38			  'bmp44

				Case 516
					FLCommand = 135			  'LINK_HISTORY_DIALOG
					DisplayStr = "Display Link History"
					ImageIndex = 102		  'bmp19

				Case 517
					FLCommand = 382			  'ROTATE_CW
					DisplayStr = "Rotate Right"
					ImageIndex = 88			  'bmp61

				Case 518
					FLCommand = 388			  'NO_ROTATION
					DisplayStr = "Rotate to 0 degrees"
					ImageIndex = 83			  'bmp57

				Case 519
					FLCommand = 385			  'ROTATE_CW_90
					DisplayStr = "Rotate to 90 degrees"
					ImageIndex = 86			  'bmp60

				Case 520
					FLCommand = 386			  'ROTATE_CW_180
					DisplayStr = "Rotate to 180 degrees"
					ImageIndex = 84			  'bmp58

				Case 521
					FLCommand = 387			  'ROTATE_CW_270
					DisplayStr = "Rotate to 270 degrees"
					ImageIndex = 85			  'bmp80

				Case 522
					FLCommand = 384			  'ROTATE_CCW
					DisplayStr = "Rotate Left"
					ImageIndex = 87			  'bmp62

				Case 523
					FLCommand = 126			  ' SELECT_VIEW_FILE
					DisplayStr = "Search for file"
					ImageIndex = 89			  'bmp54

				Case 524
					FLCommand = 7			  'PRINT
					DisplayStr = "Print"
					ImageIndex = 53			  'bmp8

				Case 525
					' Print Ex

				Case 526
					FLCommand = 68			  'SAVE_FILE_AS
					DisplayStr = "Export file"
					ImageIndex = 22			  'bmp30

				Case 527
					' Only an image is set, so this entry has an empty label, command 0 and a
					' False result even though ImageIndex is 43.
					ImageIndex = 43

				Case 528
					' ResizeParent
					' ResizeChart

				Case 529
					' SSheet1

				Case 530
					FLCommand = 92			  'VIEW_REDLINING
					ThirdParam = 1			'  True
					DisplayStr = "View RedLining"
					ImageIndex = 73			  'bmp28

				Case 531
					FLCommand = 110			  'VIEW_LINKING
					ThirdParam = 1			'  True
					DisplayStr = "View Linking"
					ImageIndex = 36			  'bmp15

				Case 532
				Case 533
					' Option Bar

				Case 534
					FLCommand = 51			  'TIME_INFO
					DisplayStr = "Time Info"

				Case 535
					FLCommand = 400			  'ENTITY_USER_PHOTO
					DisplayStr = "Capture Image Entity"
					ImageIndex = 59			  'bmp56

				Case 536
					FLCommand = 174			  'ENTITY_IDENTIFICATION_MODE
					ThirdParam = 1			'  True
					DisplayStr = "Identify Entity"
					ImageIndex = 28			  'bmp105

				Case 537
					FLCommand = 172			  'GET_DATABASE_LINKS
					ThirdParam = 1			'  True
					DisplayStr = "Get Database Links"
					ImageIndex = 24			  'bmp107

				Case 538
					FLCommand = 173			  'GET_EXTENDED_DATA
					ThirdParam = 1			'  True
					DisplayStr = "Get Extended Data"
					ImageIndex = 25			  'bmp109

				Case 539
					FLCommand = 171			  'GET_BLOCK_ATTRIBUTES
					ThirdParam = 1			'  True
					DisplayStr = "Get Block Attributes"
					ImageIndex = 4			  'bmp108

				Case 540
					FLCommand = 79			  'GET_DISTANCE
					DisplayStr = "Calculate Distance (2 pt.)"
					ImageIndex = 7			  'bmp14

				Case 541
					FLCommand = 80			  'GET_LENGTH
					DisplayStr = "Calculate Combined Distance"
					ImageIndex = 6			  'bmp13

				Case 542
					FLCommand = 390			  'GET_AREA
					DisplayStr = "Calculate Polygon Area"
					ImageIndex = 8			  'bmp49

				Case 543
					FLCommand = 490			  'OPEN_OVERLOOK_WINDOW
					DisplayStr = "Open OverLook Window"
					ImageIndex = 49			  'bmp4

				Case 544
					' SubBar & Help

				Case 545
					' The command value 10000 here belongs to index 545 and is unrelated to the
					' Case Is > 10000 index test below.
					FLCommand = 10000		  'FL_SETTINGS_DIALOG
					DisplayStr = "Options..."
					ThirdParam = 1			'  True

				Case 546
					' button "Arc"
				Case 547
					' button "Box"
				Case 548
					' button "Link to Files"
				Case 549
					' button "Link Option"

				Case 550
					FLCommand = 143			  'LOAD_DEFAULT_LAYERS
					DisplayStr = "Default layer config"
					ImageIndex = 17			  'bmp38

				Case 551
					FLCommand = 67			  'STORED_VIEWS
					DisplayStr = "Stored views"
					ImageIndex = 91

				Case 552
					FLCommand = 212			  'INSERT_SYMBOL_INTO_REDLINE
					DisplayStr = "Insert Symbol"
					ImageIndex = 69

				Case 553
					FLCommand = 211			  'MAKE_SYMBOL
					DisplayStr = "Make Symbol"
					ImageIndex = 63			  'bmp71

				Case 554
					FLCommand = 494			  'NEXT_PAGE
					DisplayStr = "Next Page"
					ImageIndex = 47			  'bmp73

				Case 555
					FLCommand = 493			  'PREVIOUS_PAGE
					DisplayStr = "Previous Page"
					ImageIndex = 52			  'bmp72

				Case 556
					FLCommand = 496			  'LAST_PAGE
					DisplayStr = "Last Page"
					ImageIndex = 42			  'bmp40

				Case 557
					FLCommand = 495			  'FIRST_PAGE
					DisplayStr = "First Page"
					ImageIndex = 23			  'bmp39

				' Empty on its own: index 769 does not take the Monochrome Mode values of 770 and
				' ends with the defaults.
				Case 769
				Case 770
					FLCommand = 175			  'TOGGLE_MONOCHROME_MODE
					ThirdParam = 1			'  True
					DisplayStr = "Monochrome Mode"
					ImageIndex = 45			  'bmp45

				Case 771
					FLCommand = 410			  'TOGGLE_FILE_INVERT
					DisplayStr = "Invert Black & White Raster"
					ImageIndex = 30			  'bmp51

				Case 772
					FLCommand = 422			  'STEP_RASTER_CONTRAST_DARKEST
					DisplayStr = "Darkest Raster Contrast"
					ImageIndex = 13			  'bmp21

				Case 773
					FLCommand = 421			  'STEP_RASTER_CONTRAST_DARKER
					DisplayStr = "Dark Raster Contrast"
					ImageIndex = 12			  'bmp99

				Case 774
					FLCommand = 420			  'STEP_RASTER_CONTRAST_LIGHTER
					DisplayStr = "Light Raster Contrast"
					ImageIndex = 14			  'bmp98

				Case 775
					FLCommand = 419			  'STEP_RASTER_CONTRAST_LIGHTEST
					DisplayStr = "Lightest Raster Contrast"
					ImageIndex = 15			  'bmp100

				Case 776
					FLCommand = 405			  ' ENTITY_LINK_IN_CIRCLE
					DisplayStr = "Circle Link"
					ImageIndex = 32			  'bmp53

				Case 777
					FLCommand = 406			  'ENTITY_LINK_IN_CLOUD
					DisplayStr = "Cloud Link"
					ImageIndex = 33			  'bmp54

				Case 778
					FLCommand = 409			  ' COPY_ENTITY_TO_LINK
					DisplayStr = "Copy Link"

				Case 779
					FLCommand = 407			  'ENTITY_LINK_IN_SYMBOL
					DisplayStr = "Symbol Link"
					ImageIndex = 41			  'bmp47

				Case 780
					FLCommand = 411			  'SCALE_MEASURE
					DisplayStr = "Calibrate Measure"
					ImageIndex = 9			  'bmp31

				Case 781
					FLCommand = 93			  'REDLINE_CREATE_FILE
					DisplayStr = "Create Redline DWG"
					ImageIndex = 62			  'bmp30

				Case 782
					FLCommand = 463			  'ORTHO_MODE
					ThirdParam = 1			'   1 = TRUE
					DisplayStr = "OrthoMode"
					ImageIndex = 74			  'bmp34

				Case 783
					FLCommand = 461			  'TOGGLE_GRAY_SCALE
					ThirdParam = 1			' 1 = TRUE
					DisplayStr = "Gray Scale"
					ImageIndex = 27			  'bmp26

				Case 784
					FLCommand = 436			  'PAPERSPACE_ENABLED
					ThirdParam = 1			'  True
					DisplayStr = "Paper Space"
					ImageIndex = 51			  'bmp46

				Case 785
					FLCommand = 215			  ' REDLINE_SELECTION_MODE
					ThirdParam = 1			'  True
					DisplayStr = "Redline Selection"
					ImageIndex = 77			  'bmp66
				Case 786
					FLCommand = 217			  ' LINK_SELECTION_MODE
					ThirdParam = 1			'  True
					DisplayStr = "Link Selection"
					ImageIndex = 39			  'bmp67
				Case 798
					' The command number equals the index for this entry, unlike the other table
					' rows.
					FLCommand = 798
					DisplayStr = "3D Rotate"
					ImageIndex = 0
				Case 800
					FLCommand = 3
					DisplayStr = "Open..."
					ImageIndex = 48
				Case 6000
					' A negative command marks the separator entry, and the > 0 test below makes
					' the function return False for it.
					FLCommand = -1
					DisplayStr = "Separator"
				' The test is strict, so index 10000 itself matches nothing and keeps the
				' defaults; only 10001 and up reach DataStub.Data_GetRightClickMenuInfo. The
				' values left in the five working variables after that call are then stored like a
				' table entry.
				Case Is > 10000
					DataStub.Data_GetRightClickMenuInfo(CmdIndex, FLCommand, ThirdParam, DisplayStr, ImageIndex)
			End Select
			' Because MenuInfo is mMenuItemInfo passed ByRef, these assignments fill the object's
			' field. If anything above throws, they are skipped and the field keeps the
			' structure's zero state, with CommandIndex 0, ImageIndex 0 rather than -1, and
			' MenuString Nothing.
			MenuInfo.CommandIndex = CmdIndex
			MenuInfo.FLThirdParam = ThirdParam
			MenuInfo.MenuString = DisplayStr
			MenuInfo.FLCommand = FLCommand
			MenuInfo.ImageIndex = ImageIndex
			' Example: index 264 gives FLCommand 12 and returns True, while index 6000 gives -1
			' and returns False.
			If FLCommand > 0 Then
				GetSendFLCommand = True
			Else
				GetSendFLCommand = False
			End If

		Catch ex As Exception
			' After HandleError the function ends without setting its name, so it returns False,
			' and the constructor that called it goes on with the partly filled or zero structure.
			HandleError(True, ex, "", "RightClickAction.GetSendFLCommand")
		End Try
	End Function
End Class
