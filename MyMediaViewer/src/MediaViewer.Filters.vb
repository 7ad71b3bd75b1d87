Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
''' <summary>
''' Base for filters. Subclasses supply ExecuteFilter and inherit the two scaling settings below.
''' </summary>
Public MustInherit Class BasicFilter
	Implements IFilter

	Public MustOverride Function ExecuteFilter(img As Image) As Image Implements IFilter.ExecuteFilter

	''' <summary>
	''' The color of the background that the filter will use 
	''' when scaling an image
	''' </summary>
	Public Property BackgroundColor() As Color Implements IFilter.BackgroundColor
		Get
			Return _bgColor
		End Get
		Set
			_bgColor = value
		End Set
	End Property
	''' <summary>
	''' Alpha is 0, so by default the space left around a scaled image stays fully transparent.
	''' </summary>
	Private _bgColor As Color = Color.FromArgb(0, 0, 0, 0)

	''' <summary>
	''' The interpolation mode that the filter will use 
	''' when scaling an image
	''' </summary>
	Public Property Interpolation() As InterpolationMode Implements IFilter.Interpolation
		Get
			Return _interpolation
		End Get
		Set
			_interpolation = value
		End Set
	End Property
	''' <summary>
	''' Scaling uses high-quality bicubic resampling unless a caller sets another mode.
	''' </summary>
	Private _interpolation As InterpolationMode = InterpolationMode.HighQualityBicubic

End Class
