/*
 * Defines nine marker attributes, all named CppInlineNamespaceAttribute, one in each single-letter
 * namespace under vc.cppcli.attributes, so each is a distinct type despite the shared name. Every
 * one can target only assemblies and may be applied several times to the same assembly. None holds
 * state: the constructor accepts one string and discards it, so reading the attribute back by
 * reflection shows only its type and presence, never that string.
 */
using System;

namespace vc.cppcli.attributes
{
    namespace c
    {
        /// <summary>
        /// AllowMultiple lets one assembly carry several instances of this same type.
        /// </summary>
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            /// <summary>
            /// The string is not stored, so two applications with different arguments are
            /// indistinguishable at run time.
            /// </summary>
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
    namespace e
    {
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
    namespace f
    {
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
    namespace g
    {
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
    namespace h
    {
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
    namespace i
    {
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
    namespace j
    {
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
    namespace k
    {
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
    namespace d
    {
        [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
        internal class CppInlineNamespaceAttribute : Attribute
        {
            /// <summary>
            /// This constructor is as empty as the other eight, and changing one does not affect
            /// the others.
            /// </summary>
            public CppInlineNamespaceAttribute(string _) { }
        }
    }
}
