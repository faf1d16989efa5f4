/*
 * Text display element whose start point and text are not stored locally but are read from and
 * written to the proxy's text view through getDisplayElementText on each access.
 */
using System.Runtime;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Display;

namespace TotalStationCalibration
{
	internal class TextDisplayElement : DisplayElementBase, IDisplayElementText, IDisplayElement
	{
		public Point Start
		{
			get
			{
				PointProxy startPoint = IDisplayElementProxy.getDisplayElementText(ProxyObject).getStartPoint();
				return new Point(startPoint.X, startPoint.Y);
			}
			// As in the bitmap element, the point is fetched, its coordinates are replaced, and it
			// is passed back through setStartPoint.
			set
			{
				PointProxy startPoint = IDisplayElementProxy.getDisplayElementText(ProxyObject).getStartPoint();
				startPoint.X = value.X;
				startPoint.Y = value.Y;
				IDisplayElementProxy.getDisplayElementText(ProxyObject).setStartPoint(startPoint);
			}
		}

		public string Text
		{
			get
			{
				return IDisplayElementProxy.getDisplayElementText(ProxyObject).getText();
			}
			set
			{
				IDisplayElementProxy.getDisplayElementText(ProxyObject).setText(value);
			}
		}

		public TextDisplayElement(IDisplayElementProxy proxyObject)
			: base(proxyObject, DisplayElementType.Text)
		{
		}
	}
}
