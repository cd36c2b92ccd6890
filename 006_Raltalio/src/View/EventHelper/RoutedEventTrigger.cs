/*
 * Lets an interactivity trigger fire on a routed event instead of a plain CLR event. On attach it
 * finds the element to listen on, registers a handler for the configured routed event, and passes
 * each occurrence to the base trigger so that its actions run.
 */
using System;
using System.Windows;
using System.Windows.Interactivity;

namespace Raltalio.View.EventHelper
{
    public class RoutedEventTrigger : EventTriggerBase<DependencyObject>
    {
        private RoutedEvent _routedEvent;
        public RoutedEvent RoutedEvent
        {
            get { return _routedEvent; }
            set { _routedEvent = value; }
        }

        protected override void OnAttached()
        {
            Behavior behavior = AssociatedObject as Behavior;
            FrameworkElement associatedElement = AssociatedObject as FrameworkElement;

            // When the trigger sits on a behavior, the element that the behavior is attached to is
            // used instead.
            if (behavior != null)
            {
                associatedElement = ((IAttachedObject)behavior).AssociatedObject as FrameworkElement;
            }

            if (associatedElement == null)
            {
                throw new ArgumentException("Routed Event trigger can only be associated to framework elements");
            }

            // The handler is registered once, at attach time, so RoutedEvent must be set before
            // attaching. Setting it later only stores the value.
            if (RoutedEvent != null)
                associatedElement.AddHandler(RoutedEvent, new RoutedEventHandler(OnRoutedEvent));
        }

        void OnRoutedEvent(object sender, RoutedEventArgs args)
        {
            base.OnEvent(args);
        }

        protected override string GetEventName()
        {
            return RoutedEvent.Name;
        }
    }
}
