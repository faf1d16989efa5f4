#region using

using System;
using System.Collections;
using System.Drawing.Imaging;
using System.Windows.Forms;
using System.Drawing.Design;
using System.ComponentModel.Design.Serialization;

#endregion using

namespace Renvaren.Controls.Keyboard
{
	/// <summary>
	/// A typed collection of Layouts.
	/// </summary>
	public class Keyboard: CollectionBase
	{
		#region events
		/// <summary>
		/// Keyboard re-raises the events of every layout added through Add or Insert, so listeners
		/// subscribe once on the collection instead of on each layout.
		/// </summary>
		internal event RefreshKeyRequiredEventHandler RefreshKeyRequired; 

		//============================================================================
		/// <summary>
		/// Raises event RefreshKeyRequired
		/// </summary>
		//============================================================================
		protected virtual void OnRefreshKeyRequired(KeyDescriptorEventArgs anArgs)
		{
			if (RefreshKeyRequired != null)
				RefreshKeyRequired(this, anArgs);
		}

		internal event EventHandler RefreshRequired; 

		//============================================================================
		/// <summary>
		/// Raises event RefreshRequired
		/// </summary>
		//============================================================================
		protected virtual void OnRefreshRequired()
		{
			if (RefreshRequired != null)
				RefreshRequired(this, EventArgs.Empty);
		}

		internal event EventHandler ResizeRequired; 

		//============================================================================
		/// <summary>
		/// Raises event ResizeRequired
		/// </summary>
		//============================================================================
		protected virtual void OnResizeRequired()
		{
			if (ResizeRequired != null)
				ResizeRequired(this, EventArgs.Empty);
		}
		#endregion events

#region Construction
public Keyboard(){}

#endregion Constructions



#region Methods

		//============================================================================
		/// <summary>
		/// Enables event handlers.
		/// </summary>
		/// <param name="aLayout"></param>
		//============================================================================
		private void EnableEventHandlers(Layout aLayout)
		{		
			// Handlers are attached only in Add and Insert. The indexer setter stores a layout
			// without attaching them.
			aLayout.RefreshRequired += new EventHandler(Layout_RefreshRequired);							
			aLayout.RefreshKeyRequired += new RefreshKeyRequiredEventHandler(Layout_RefreshKeyRequired);
			aLayout.ResizeRequired +=new EventHandler(Layout_ResizeRequired);
		}

		//============================================================================
		/// <summary>
		/// Disables event handlers.
		/// </summary>
		/// <param name="aLayout"></param>
		//============================================================================
		private void DisableEventHandlers(Layout aLayout)
		{		
			// A new delegate with the same target and method compares equal, so -= removes the
			// handler that EnableEventHandlers added.
			aLayout.RefreshRequired -= new EventHandler(Layout_RefreshRequired);							
			aLayout.RefreshKeyRequired -= new RefreshKeyRequiredEventHandler(Layout_RefreshKeyRequired);
			aLayout.ResizeRequired -=new EventHandler(Layout_ResizeRequired);
		}

		//============================================================================
		/// <summary>
		/// Disposer
		/// </summary>
		//============================================================================
		public virtual void Dispose()
		{
			// Disconnect Layouts
			for (int i = 0; i < Count; ++i)
			{
				// Handlers are detached before each layout is disposed, so nothing a layout raises
				// while disposing is forwarded. Clear afterwards leaves the collection empty, and
				// a second Dispose does nothing.
				Layout aLayout = this[i];
				if (aLayout != null)
				{
					DisableEventHandlers(aLayout);
					aLayout.Dispose();
				}
			}
			Clear();
		}

	

#endregion Methods

#region GeneratedEventHandlers
		//============================================================================
		/// <summary>
		/// Handles the Layout_ResizeRequired event
		/// </summary>
		/// <param name="sender">Object that raised the event</param>
		/// <param name="e">Additional information about the event</param>
		//============================================================================
		private void Layout_ResizeRequired( Object sender, EventArgs e )
		{
			OnResizeRequired();
		}


		//============================================================================
		/// <summary>
		/// Handles the RefreshKeyRequired event
		/// </summary>
		/// <param name="sender">Object that raised the event</param>
		/// <param name="e">Additional information about the event</param>
		//============================================================================
		private void Layout_RefreshKeyRequired( Object sender, KeyDescriptorEventArgs e )
		{
			OnRefreshKeyRequired( e );
		}


		//============================================================================
		/// <summary>
		/// Handles the RefreshRequired event
		/// </summary>
		/// <param name="sender">Object that raised the event</param>
		/// <param name="e">Additional information about the event</param>
		//============================================================================
		private void Layout_RefreshRequired( Object sender, EventArgs e )
		{
			OnRefreshRequired();
		}

#endregion GeneratedEventHandlers

#region Indexer

		//============================================================================
		/// <summary>
		/// Gets or sets the Layout at the specified indices.
		/// </summary>
		//============================================================================
		public Layout this[int index]
		{
			get
			{
				// Valid range is 0 to Count - 1. Any other index throws
				// ArgumentOutOfRangeException.
				if (index >= 0 && index < List.Count)
					return (Layout)(List[index]);
				else
					throw new ArgumentOutOfRangeException();
			}
			set
			{
				if (index >= 0 && index < List.Count)
					List[index] = value;
				else
					throw new ArgumentOutOfRangeException();
			}
		}


#endregion Indexer

#region GeneratedCollectionCode
		//============================================================================
		/// <summary>
		/// Appends the specified Layout to the Keyboard.
		/// </summary>
		/// <param name="aLayout">Layout to append.</param>
		//============================================================================
		public void Add( Layout aLayout )
		{
			// A null layout fails here with NullReferenceException before the list's own
			// validation runs.
			EnableEventHandlers( aLayout );
			// Layouts take the keyboard's parent only when one is set. Otherwise their existing
			// Parent is kept.
			if (m_Parent != null)
				aLayout.Parent = m_Parent;
			List.Add( aLayout );
		}

		/// <summary>
		/// Applied only when a layout is added or inserted. Layouts already in the collection are
		/// not updated when this changes.
		/// </summary>
		internal IParentControl m_Parent;

		//============================================================================
		/// <summary>
		/// Gets the index at which the specified Layout is found.
		/// </summary>
		/// <param name="aLayout">The Layout to find.</param>
		//============================================================================
		public int IndexOf( Layout aLayout )
		{
			return List.IndexOf( aLayout );
		}


		//============================================================================
		/// <summary>
		/// Inserts the specified Layout into the Keyboard.
		/// </summary>
		/// <param name="index">Index in which the Layout is to be inserted.</param>
		/// <param name="aLayout">Layout to insert.</param>
		//============================================================================
		public void Insert( int index, Layout aLayout )
		{
			EnableEventHandlers( aLayout );
			if (m_Parent != null)
				aLayout.Parent = m_Parent;
			// CollectionBase accepts an index from 0 to Count, so index equal to Count appends.
			List.Insert( index, aLayout );
		}


		//============================================================================
		/// <summary>
		/// Removes the specified Layout from the Keyboard.
		/// </summary>
		/// <param name="aLayout">Layout to remove.</param>
		//============================================================================
		public void Remove( Layout aLayout )
		{
			// Handlers are detached before the layout leaves the list, so a removed layout no
			// longer forwards its events.
			DisableEventHandlers( aLayout );
			List.Remove( aLayout );
		}


		//============================================================================
		/// <summary>
		/// Determines whether the specified Layout is contained in the Keyboard.
		/// </summary>
		/// <param name="value">The Layout to check for.</param>
		//============================================================================
		public bool Contains(Layout value)
		{
			return List.Contains(value);
		}


		//============================================================================
		/// <summary>
		/// Performs additional custom processes when inserting a new Layout into the Keyboard instance.
		/// </summary>
		//============================================================================
		protected override void OnInsert(int index, Object value)
		{
			// CollectionBase runs OnValidate before OnInsert, so this check repeats the one there.
			if (! typeof(Layout).IsInstanceOfType(value))  
				 throw new ArgumentException("Value must be of type Layout.");
				base.OnInsert(index, value);
		}


		//============================================================================
		/// <summary>
		/// Performs additional custom processes when validating a value.
		/// </summary>
		//============================================================================
		protected override void OnValidate( Object value )
		{
			// IsInstanceOfType(null) is false, so null is rejected as well. The collection
			// therefore never holds a null entry.
			if (! typeof(Layout).IsInstanceOfType(value))  
				 throw new ArgumentException("Value must be of type Group.");

			base.OnValidate(value);
		}
#endregion GeneratedCollectionCode

	}
}
