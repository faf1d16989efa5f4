using System;

namespace Brimeto.Brasatec.Interfaces.Subscriptions
{
    /// <summary>
    /// Names one subscription; the TotalStation and Gnss assemblies add the static fields. Two instances are equal when they have the same name and the same
    /// type.
    /// </summary>
    public class SubscriptionType : IEquatable<SubscriptionType>
    {
        private readonly string name;


        protected SubscriptionType(string name)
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

        public bool Equals(SubscriptionType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as SubscriptionType);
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
    /// A SubscriptionType bound to the interface T.
    /// </summary>
    public class SubscriptionType<T> : SubscriptionType where T : ISubscription
    {
        public SubscriptionType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(T); }
        }
    }
}
