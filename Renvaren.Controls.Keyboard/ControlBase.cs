using System;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Resources;
using System.Drawing.Imaging;

namespace Renvaren.Controls.Keyboard
{
	///<summary>
	///Delegate used to handle a pressed key.
	///</summary>
	public delegate void KeyPressedEventHandler(object sender, KeyPressedEventArgs e);
	/// <summary>
	/// Raised when a single key needs redrawing; the arguments describe that key.
	/// </summary>
	public delegate void RefreshKeyRequiredEventHandler(object sender, KeyDescriptorEventArgs e);
    
	///<summary>
	///Fill direction of the gradient.
	///</summary>
	public enum FillDirection
	{
		///<summary>Horizontal fill direction.</summary>
		Horizontal,
		///<summary>Vertical fill direction.</summary>
		Vertical
	}
	
	///<summary>
	///Text alignment
	///</summary>
	public enum Alignment
	{
		///<summary>Align text left and top.</summary>
		TopLeft,
		///<summary>Align text center and top.</summary>
		TopCenter,
		///<summary>Align text right and top.</summary>
		TopRight,
		///<summary>Align text left and middle.</summary>
		MiddleLeft,
		///<summary>Align text center and middle.</summary>
		MiddleCenter,
		///<summary>Align text right and middle.</summary>
		MiddleRight,
		///<summary>Align text left and bottom.</summary>
		BottomLeft,
		///<summary>Align text center and bottom.</summary>
		BottomCenter,
		///<summary>Align text right and bottom.</summary>
		BottomRight 
	}
	
	}

namespace Renvaren.Controls.Keyboard
{
    /// <summary>
    /// Lets a child ask its parent to redraw without knowing the parent's concrete type.
    /// </summary>
    internal interface IParentControl
    {
        void ForceRefresh();
    }

}
