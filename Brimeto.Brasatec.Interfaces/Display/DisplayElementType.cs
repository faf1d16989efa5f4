using System;

namespace Brimeto.Brasatec.Interfaces.Display
{
    /// <summary>
    /// Names one kind of display element. Two instances are equal when they have the same name and the same
    /// type.
    /// </summary>
    public class DisplayElementType : IEquatable<DisplayElementType>
    {
        private readonly string name;

        public static readonly DisplayElementType<IDisplayElementText> Text = new DisplayElementType<IDisplayElementText>("Text");
        public static readonly DisplayElementType<IDisplayElementBitmap> Bitmap = new DisplayElementType<IDisplayElementBitmap>("Bitmap");

        protected DisplayElementType(string name)
        {
            if (name == null)
                throw new ArgumentNullException("name");
            this.name = name;
        }

        public string Name
        {
            get { return name; }
        }

        /// <summary>
        /// The interface this type stands for.
        /// </summary>
        public virtual Type Type
        {
            get { return null; }
        }

        public bool Equals(DisplayElementType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as DisplayElementType);
        }

        public override int GetHashCode()
        {
            return name.GetHashCode();
        }

        public override string ToString()
        {
            return name;
        }
    }

    /// <summary>
    /// A DisplayElementType bound to the interface T.
    /// </summary>
    public class DisplayElementType<T> : DisplayElementType where T : IDisplayElement
    {
        public DisplayElementType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(T); }
        }
    }
}
