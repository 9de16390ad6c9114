' Builds a list of 19 small 16x16 folder and drive icons that a caller can look up by folder kind.
' The constructor loads each icon by its integer resource ID from the module handle it is given,
' through the Win32 LoadImageA call. It adds the icons to one ImageList in a fixed order. The
' default property then fetches an icon by using the FolderType value as a list index. The order
' of FolderType and the order of the loading calls must therefore stay the same.
Imports System.Runtime.InteropServices
Public Class FolderImageClass
	''' <summary>
	''' Holds the icons in FolderType order; it is filled once in the constructor and only read
	''' afterwards.
	''' </summary>
	Private mImageList As ImageList
	''' <summary>
	''' Integer resource IDs looked up in the module whose handle is passed to the constructor. The
	''' IDs are not consecutive: the first two differ by 2, and the rest step by 1.
	''' </summary>
	Private Enum FLToolsID
		IDI_DESKTOP = 217
        IDI_HARDDRIVE = 219
        IDI_FOLDEROPEN = 220
        IDI_FOLDERCLOSED = 221
        IDI_CDROM = 222
        IDI_FLOPPYDRIVE = 223
        IDI_MYDOCUMENTS = 224
        IDI_MAPPEDDRIVE = 225
        IDI_MYNETWORKPLACES = 226
        IDI_SHARE = 227
        IDI_REMOVEABLE = 228
        IDI_RAMDISK = 229
        IDI_ENTIRENETWORK = 230
        IDI_MICROSOFTWINDOWSNETWORK = 231
        IDI_MYCOMPUTER = 232
        IDI_WORKGROUP = 233
        IDI_NETWORKSERVER = 234
        IDI_NETWORKSERVERSHARE = 235
        IDI_FTPFOLDER = 236

        ''' <summary>
        ''' Each _XP ID is its plain counterpart plus 100, for example IDI_CDROM 222 becomes
        ''' IDI_CDROM_XP 322, so the two sets line up entry for entry.
        ''' </summary>
        IDI_DESKTOP_XP = 317
        IDI_HARDDRIVE_XP = 319
        IDI_FOLDEROPEN_XP = 320
        IDI_FOLDERCLOSED_XP = 321
        IDI_CDROM_XP = 322
        IDI_FLOPPYDRIVE_XP = 323
        IDI_MYDOCUMENTS_XP = 324
        IDI_MAPPEDDRIVE_XP = 325
        IDI_MYNETWORKPLACES_XP = 326
        IDI_SHARE_XP = 327
        IDI_REMOVEABLE_XP = 328
        IDI_RAMDISK_XP = 329
        IDI_ENTIRENETWORK_XP = 330
        IDI_MICROSOFTWINDOWSNETWORK_XP = 331
        IDI_MYCOMPUTER_XP = 332
        IDI_WORKGROUP_XP = 333
        IDI_NETWORKSERVER_XP = 334
        IDI_NETWORKSERVERSHARE_XP = 335
        IDI_FTPFOLDER_XP = 336

	End Enum
	''' <summary>
	''' The value of each member is its position in the image list, from DESKTOP = 0 to FTPFOLDER =
	''' 18. Inserting, removing or reordering members shifts every lookup unless the loading calls
	''' in the constructor are changed to match.
	''' </summary>
	Public Enum FolderType
        DESKTOP
        HARDDRIVE
		FOLDEROPEN
		FOLDERCLOSED
        CDROM
        FLOPPYDRIVE
        MYDOCUMENTS
        MAPPEDDRIVE
        MYNETWORKPLACES
		SHARE
		REMOVEABLE
		RAMDISK
		ENTIRENETWORK
		MICROSOFTWINDOWSNETWORK
        MYCOMPUTER
        WORKGROUP
        NETWORKSERVER
        NETWORKSERVERSHARE
        FTPFOLDER
	End Enum
	''' <summary>
	''' FLToolsInstance is the module handle passed to LoadImageA, so the icons must exist as
	''' resources in that module. Both branches add exactly 19 images in FolderType order, so the
	''' list always ends with 19 entries.
	''' </summary>
	Public Sub New(ByVal FLToolsInstance As Integer)
		Dim LoadedImage As IntPtr
		' 16x16 matches the ImageList default ImageSize, so the icons are stored at the size they
		' are loaded.
		Dim Image_Width As Integer = 16
		Dim Image_Height As Integer = 16
		mImageList = New ImageList
		' A major version of 5 or higher selects the _XP resource set and anything lower selects
		' the plain set. For example, version 5.1 or 10.0 loads IDs 317–336 (less 318), and 4.0
		' loads 217–236 (less 218).
		If (Environment.OSVersion.Version.Major >= 5) Then
			' In each call, type 1 is IMAGE_ICON and load flag 0 is LR_DEFAULTCOLOR. The resource
			' ID is passed as an integer in place of a name pointer, in the usual Win32
			' integer-resource form.
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_DESKTOP_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_HARDDRIVE_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_FOLDEROPEN_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_FOLDERCLOSED_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_CDROM_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_FLOPPYDRIVE_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MYDOCUMENTS_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MAPPEDDRIVE_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MYNETWORKPLACES_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_SHARE_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_REMOVEABLE_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_RAMDISK_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_ENTIRENETWORK_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MICROSOFTWINDOWSNETWORK_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MYCOMPUTER_XP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
            LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_WORKGROUP_XP, 1, Image_Width, Image_Height, 0)
            mImageList.Images.Add(Icon.FromHandle(LoadedImage))
            LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_NETWORKSERVER_XP, 1, Image_Width, Image_Height, 0)
            mImageList.Images.Add(Icon.FromHandle(LoadedImage))
            LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_NETWORKSERVERSHARE_XP, 1, Image_Width, Image_Height, 0)
            mImageList.Images.Add(Icon.FromHandle(LoadedImage))
            LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_FTPFOLDER_XP, 1, Image_Width, Image_Height, 0)
            mImageList.Images.Add(Icon.FromHandle(LoadedImage))
		Else
			' This branch mirrors the one above call for call, with only the plain IDs, so the
			' indices stay the same whichever branch runs.
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_DESKTOP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_HARDDRIVE, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_FOLDEROPEN, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_FOLDERCLOSED, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_CDROM, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_FLOPPYDRIVE, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MYDOCUMENTS, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MAPPEDDRIVE, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MYNETWORKPLACES, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_SHARE, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_REMOVEABLE, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_RAMDISK, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_ENTIRENETWORK, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MICROSOFTWINDOWSNETWORK, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_MYCOMPUTER, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_WORKGROUP, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_NETWORKSERVER, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_NETWORKSERVERSHARE, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
			LoadedImage = LoadImageResource(FLToolsInstance, FLToolsID.IDI_FTPFOLDER, 1, Image_Width, Image_Height, 0)
			mImageList.Images.Add(Icon.FromHandle(LoadedImage))
		End If
	End Sub
	''' <summary>
	''' Because the property is Default, a caller can write instance(FolderType.CDROM) with no
	''' property name.
	''' </summary>
	Default Public ReadOnly Property FolderImage(ByVal ImageID As FolderType) As Image
		Get
			' The enum converts to its integer index. For example, FolderType.CDROM is 4, which
			' gives the fifth image added, the icon loaded from ID 222 or 322. A value outside
			' 0–18 is out of range for the list.
			Return mImageList.Images(ImageID)
		End Get
	End Property

	' API Declarations
	<DllImport("user32.dll", EntryPoint:="LoadImageA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)>
	Private Shared Function LoadImageResource(ByVal Hinstance As Integer, ByVal ResorceID As Integer, ByVal type As Integer, ByVal width As Integer, ByVal height As Integer, ByVal load As Integer) As IntPtr
	End Function
End Class
