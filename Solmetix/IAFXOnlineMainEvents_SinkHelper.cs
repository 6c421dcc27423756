#pragma warning disable 1591

namespace Solmetix
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// FHidden marks the type as hidden in a type library. ClassInterfaceType.None stops COM from
    /// generating a class interface, so COM sees only IAFXOnlineMainEvents.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IAFXOnlineMainEvents_SinkHelper : IAFXOnlineMainEvents
    {
        /// <summary>
        /// Each field holds at most one target chain. Assigning with = replaces any handler already
        /// there, while += keeps earlier handlers.
        /// </summary>
        public IAFXOnlineMainEvents_OnActivateEventHandler m_OnActivateDelegate;
        public IAFXOnlineMainEvents_OnClickEventHandler m_OnClickDelegate;
        public IAFXOnlineMainEvents_OnCreateEventHandler m_OnCreateDelegate;
        public IAFXOnlineMainEvents_OnDblClickEventHandler m_OnDblClickDelegate;
        public IAFXOnlineMainEvents_OnDestroyEventHandler m_OnDestroyDelegate;
        public IAFXOnlineMainEvents_OnDeactivateEventHandler m_OnDeactivateDelegate;
        public IAFXOnlineMainEvents_OnKeyPressEventHandler m_OnKeyPressDelegate;
        public IAFXOnlineMainEvents_OnPaintEventHandler m_OnPaintDelegate;
        public IAFXOnlineMainEvents_OnEnrollEventHandler m_OnEnrollDelegate;
        public IAFXOnlineMainEvents_OnFeatureInfoEventHandler m_OnFeatureInfoDelegate;
        public IAFXOnlineMainEvents_OnImageReceivedEventHandler m_OnImageReceivedDelegate;
        public IAFXOnlineMainEvents_OnCaptureEventHandler m_OnCaptureDelegate;
        public IAFXOnlineMainEvents_OnFingerTouchingEventHandler m_OnFingerTouchingDelegate;
        public IAFXOnlineMainEvents_OnFingerLeavingEventHandler m_OnFingerLeavingDelegate;
        /// <summary>
        /// Starts at 0 and is public, so outside code can store a value here alongside the
        /// delegates.
        /// </summary>
        public int m_dwCookie;

        public void OnActivate()
        {
            // Invoking a null delegate throws NullReferenceException, so this check turns an event
            // with no handler into a no-op. Every callback below uses the same guard.
            if (this.m_OnActivateDelegate != null)
            {
                this.m_OnActivateDelegate();
            }
        }

        public void OnClick()
        {
            if (this.m_OnClickDelegate != null)
            {
                this.m_OnClickDelegate();
            }
        }

        public void OnCreate()
        {
            if (this.m_OnCreateDelegate != null)
            {
                this.m_OnCreateDelegate();
            }
        }

        public void OnDblClick()
        {
            if (this.m_OnDblClickDelegate != null)
            {
                this.m_OnDblClickDelegate();
            }
        }

        public void OnDestroy()
        {
            if (this.m_OnDestroyDelegate != null)
            {
                this.m_OnDestroyDelegate();
            }
        }

        public void OnDeactivate()
        {
            if (this.m_OnDeactivateDelegate != null)
            {
                this.m_OnDeactivateDelegate();
            }
        }

        /// <summary>
        /// The ref is handed straight to the handler, so if it sets keyAscii to 0, the caller sees
        /// 0 afterwards. With no handler, keyAscii stays unchanged.
        /// </summary>
        public void OnKeyPress(ref short keyAscii)
        {
            if (this.m_OnKeyPressDelegate != null)
            {
                this.m_OnKeyPressDelegate(ref keyAscii);
            }
        }

        public void OnPaint()
        {
            if (this.m_OnPaintDelegate != null)
            {
                this.m_OnPaintDelegate();
            }
        }

        /// <summary>
        /// The success flag and the template object pass through unchecked, including a null
        /// template.
        /// </summary>
        public void OnEnroll(bool success, object template)
        {
            if (this.m_OnEnrollDelegate != null)
            {
                this.m_OnEnrollDelegate(success, template);
            }
        }

        /// <summary>
        /// No range check is made here; the handler receives quality exactly as it arrives.
        /// </summary>
        public void OnFeatureInfo(int quality)
        {
            if (this.m_OnFeatureInfoDelegate != null)
            {
                this.m_OnFeatureInfoDelegate(quality);
            }
        }

        /// <summary>
        /// As with OnKeyPress, the handler's write to drawImage reaches the caller. With no
        /// handler, the caller's value is left as it was.
        /// </summary>
        public void OnImageReceived(ref bool drawImage)
        {
            if (this.m_OnImageReceivedDelegate != null)
            {
                this.m_OnImageReceivedDelegate(ref drawImage);
            }
        }

        public void OnCapture(bool success, object feature)
        {
            if (this.m_OnCaptureDelegate != null)
            {
                this.m_OnCaptureDelegate(success, feature);
            }
        }

        public void OnFingerTouching()
        {
            if (this.m_OnFingerTouchingDelegate != null)
            {
                this.m_OnFingerTouchingDelegate();
            }
        }

        public void OnFingerLeaving()
        {
            if (this.m_OnFingerLeavingDelegate != null)
            {
                this.m_OnFingerLeavingDelegate();
            }
        }

        /// <summary>
        /// Sets the cookie to 0 and every delegate to null, so each callback is a no-op until a
        /// handler is assigned.
        /// </summary>
        internal IAFXOnlineMainEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnActivateDelegate = null;
            this.m_OnClickDelegate = null;
            this.m_OnCreateDelegate = null;
            this.m_OnDblClickDelegate = null;
            this.m_OnDestroyDelegate = null;
            this.m_OnDeactivateDelegate = null;
            this.m_OnKeyPressDelegate = null;
            this.m_OnPaintDelegate = null;
            this.m_OnEnrollDelegate = null;
            this.m_OnFeatureInfoDelegate = null;
            this.m_OnImageReceivedDelegate = null;
            this.m_OnCaptureDelegate = null;
            this.m_OnFingerTouchingDelegate = null;
            this.m_OnFingerLeavingDelegate = null;
        }
    }
}
