/*
 * Holds a two-color gradient fill, made of a start color, an end color and a direction, and draws
 * it by handing itself to GradientFill. Every setter raises PropertyChanged so owners can repaint.
 * The three properties are hidden from per-property designer serialization, because the type
 * converter writes the whole object as one constructor call. The ShouldSerialize methods report
 * which values differ from the defaults of white, white and vertical.
 */
namespace Renvaren.Controls.SmartGrid
{
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.ComponentModel.Design.Serialization;
	using System.Drawing.Design;




	/// <summary>
	/// Summary description for GradientColor.
	/// </summary>
	[ TypeConverter( typeof(Renvaren.Controls.SmartGrid.Design.GradientColorTypeConverter ) )]
	[ Editor(typeof(Design.GradientColorTypeEditor), typeof(UITypeEditor)) ] 
	public class GradientColor
	{
		private Color m_startColor;
		private Color m_endColor ;
		private FillDirection m_fillDirection;

		public GradientColor() 
		{
			// Set default properties.
			m_startColor = m_endColor = Color.White;
			// These defaults match what the ShouldSerialize methods compare against, so a new
			// instance reports nothing to serialize.
			m_fillDirection = FillDirection.Vertical;
		}

		public GradientColor( Color startColor, Color endColor )
		{
			// Set the color properties for vertical gradient fill.
			m_startColor = startColor;
			m_endColor = endColor;
			m_fillDirection = FillDirection.Vertical;
		}

		public GradientColor(  Color startColor, Color endColor, FillDirection fillDirection)
		{
			// Set the color properties for designated gradient fill.
			m_startColor = startColor;
			m_endColor = endColor;
			m_fillDirection = fillDirection;
		}

		public void DrawGradient(  Graphics gr,  Rectangle rc )
		{
			GradientFill.Fill( gr, rc, this );
		}

		public void DrawVistaGradient(  Graphics gr,  Rectangle rc )
		{
			// Only the start color and the direction are passed, so the end color plays no part in
			// this drawing.
			GradientFill.DrawVistaGradient( gr, StartColor, rc, this.FillDirection);
		}

		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
		public Color StartColor
		{
			get
			{
				return m_startColor;
			}
			set
			{
				// Color.Empty is replaced by white, so the stored color is never empty.
				if ( value.IsEmpty == true )
					value = Color.White;
				m_startColor = value;
				OnPropertyChanged(EventArgs.Empty);
			}
		}

		protected virtual bool ShouldSerializeStartColor() 
		{
			// Compares ARGB values, so the named White color and an unnamed color with the same
			// ARGB value both count as the default.
			return ( m_startColor.ToArgb( ) != Color.White.ToArgb( ) );
		}

		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
		public Color EndColor
		{
			get
			{
				return m_endColor;
			}
			set
			{
				if ( value.IsEmpty == true )
					value = Color.White;
				m_endColor = value;
				OnPropertyChanged(EventArgs.Empty);
			}
		}

		protected virtual bool ShouldSerializeEndColor() 
		{
			return ( m_endColor.ToArgb( ) != Color.White.ToArgb( ) );
		}

		/// <summary>
		/// Efect of background color change mixing.
		/// </summary>
		[ DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden ) ]
		public FillDirection FillDirection
		{
			get{ return m_fillDirection; }
			// Raises PropertyChanged even when the new value equals the current one, as the color
			// setters also do.
			set{ m_fillDirection = value; OnPropertyChanged(EventArgs.Empty);}
		}

		protected virtual bool ShouldSerializeFillDirection() 
		{
			return ( this.m_fillDirection != FillDirection.Vertical );
		}

		// Raises the PropertyChanged event.
		protected virtual void OnPropertyChanged(EventArgs e)
		{
			// Invoke PropertyChanged event if any handlers are registered.
			if ( PropertyChanged != null)
				PropertyChanged( this, e );
		}

		// Occurs when any gradient propery has changed.
		public event EventHandler PropertyChanged;

	}
}
