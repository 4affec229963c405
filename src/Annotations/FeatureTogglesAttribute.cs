using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Annotations
{
    [ComVisible(true)]
    [AttributeUsage(
        AttributeTargets.Assembly |
        AttributeTargets.Class |
        AttributeTargets.Struct |
        AttributeTargets.Enum |
        AttributeTargets.Method |
        AttributeTargets.Property |
        AttributeTargets.Field |
        AttributeTargets.Event |
        AttributeTargets.Interface |
        AttributeTargets.Parameter |
        AttributeTargets.Delegate,
        AllowMultiple = true
        , Inherited = false // 该属性不可被派生类所继承
    )]
    internal sealed class FeatureTogglesAttribute : Attribute
    {
        private bool primaryToggle;

        private bool secondaryToggle;

        private bool tertiaryToggle;

        [SpecialName]
        public bool GetPrimaryToggle()
        {
            return primaryToggle;
        }

        [SpecialName]
        public void SetPrimaryToggle(bool e)
        {
            primaryToggle = e;
        }

        [SpecialName]
        public bool GetSecondaryToggle()
        {
            return secondaryToggle;
        }

        [SpecialName]
        public void SetSecondaryToggle(bool e)
        {
            secondaryToggle = e;
        }

        [SpecialName]
        public bool GetTertiaryToggle()
        {
            return tertiaryToggle;
        }

        [SpecialName]
        public void SetTertiaryToggle(bool e)
        {
            tertiaryToggle = e;
        }

        public FeatureTogglesAttribute()
        {
            primaryToggle = true;
            secondaryToggle = true;
            tertiaryToggle = true;
        }
    }
}
