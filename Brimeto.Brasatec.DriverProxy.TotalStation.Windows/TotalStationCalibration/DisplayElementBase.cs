/*
 * Common base for display elements that wrap an IDisplayElementProxy, holding the proxy together
 * with the element type and its bounds.
 */
using System;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Display;

namespace TotalStationCalibration
{
	internal class DisplayElementBase : IDisplayElement, IProxyObjectHolder<IDisplayElementProxy>
	{
		private Rectangle elementBounds;

		private DisplayElementType elementType;

		private IDisplayElementProxy proxy;

		public Rectangle Bounds
		{
			get
			{
				return elementBounds;
			}
			private set
			{
				elementBounds = value;
			}
		}

		public DisplayElementType Type
		{
			get
			{
				return elementType;
			}
			private set
			{
				elementType = value;
			}
		}

		public IDisplayElementProxy ProxyObject
		{
			get
			{
				return proxy;
			}
			private set
			{
				proxy = value;
			}
		}

		protected internal DisplayElementBase(IDisplayElementProxy proxyObject, DisplayElementType displayType)
		{
			// Bounds are copied from the proxy once here and not read again, unlike the subclass
			// properties, which query the proxy on each access.
			RectangleProxy bounds = default(RectangleProxy);
			// ProxyObject is set first because subclass members reach the proxy through it.
			ProxyObject = proxyObject;
			bounds = proxyObject.getBounds();
			Bounds = new Rectangle(bounds.X, bounds.Y, bounds.Width, bounds.Height);
			Type = displayType;
		}

		public void UpdateFromProxy()
		{
		}
	}
}
