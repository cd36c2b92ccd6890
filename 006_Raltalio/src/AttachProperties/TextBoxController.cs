/*
 * Lets a view model make a TextBox select its text or take the focus without holding a reference
 * to it. A static dictionary maps each controller to the text box it was last attached to. The
 * change callback moves that entry and the event subscriptions when the attached value changes. A
 * raised event is routed through the dictionary to the matching text box.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using Raltalio.CommonClass;

namespace Raltalio.AttachProperties
{
    /// <summary>
    /// Attached to a TextBox, e.g. TextBoxController="{Binding}", it makes the text box obey the
    /// SelectAll and Focus requests of the bound ITextBoxController.
    /// </summary>
    public static class TextBoxController
    {
        /// <summary>
        /// An entry is removed only when the property on that same text box changes away from its
        /// controller.
        /// </summary>
        private static readonly Dictionary<ITextBoxController, TextBox> elements = new Dictionary<ITextBoxController, TextBox>();

        public static readonly DependencyProperty TextBoxControllerProperty = DependencyProperty.RegisterAttached("TextBoxController",
            typeof(ITextBoxController), typeof(TextBoxController), new FrameworkPropertyMetadata(null, OnTextBoxControllerChanged));

        public static ITextBoxController GetTextBoxController(TextBox target)
        {
            return (ITextBoxController)target.GetValue(TextBoxControllerProperty);
        }

        public static void SetTextBoxController(TextBox target, ITextBoxController value)
        {
            target.SetValue(TextBoxControllerProperty, value);
        }

        private static void OnTextBoxControllerChanged(DependencyObject target, DependencyPropertyChangedEventArgs e)
        {
            var element = target as TextBox;
            if (element == null)
                return;

            // A controller bound to a newer text box in the meantime stays with that one.
            var oldController = e.OldValue as ITextBoxController;
            TextBox oldElement;
            // If controller C is attached to box A and then to box B, elements[C] is B; clearing
            // A's value later finds B, not A, so C stays wired to B.
            if (oldController != null && elements.TryGetValue(oldController, out oldElement) && oldElement == element)
            {
                elements.Remove(oldController);
                oldController.SelectAll -= SelectAll;
                oldController.Focus -= Focus;
            }

            var newController = e.NewValue as ITextBoxController;
            if (newController != null)
            {
                elements[newController] = element;
                // Removing before adding keeps exactly one subscription of each handler, even when
                // the same controller is attached again, so each request runs once.
                newController.SelectAll -= SelectAll;
                newController.Focus -= Focus;
                newController.SelectAll += SelectAll;
                newController.Focus += Focus;
            }
        }

        private static void SelectAll(ITextBoxController sender)
        {
            TextBox element;
            if (elements.TryGetValue(sender, out element))
            {
                // A SelectAll request also focuses the box, then selects its text.
                element.Focus();
                element.SelectAll();
            }
        }

        private static void Focus(ITextBoxController sender)
        {
            TextBox element;
            // A controller with no entry is ignored.
            if (elements.TryGetValue(sender, out element))
                element.Focus();
        }
    }
}
