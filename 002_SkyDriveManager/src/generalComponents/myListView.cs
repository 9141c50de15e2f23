/*
 * A details-mode list view with full-row selection and double buffering, set up to reduce flicker
 * when it is redrawn often. Its VirtualListSize setter always resets the size before applying the
 * new one.
 */
using System.Windows.Forms;

namespace generalComponents
{
    /// <summary>
    /// 多线程访问增强列表视图
    /// </summary>
    class myListView : System.Windows.Forms.ListView
    {

        /// <summary>
        /// 构造函数
        /// </summary>
        public myListView()
            : base()
        {
            // Double buffering, together with painting only in WM_PAINT, draws into a buffer
            // before showing the result.
            this.SetStyle(
                  ControlStyles.OptimizedDoubleBuffer |
                  ControlStyles.AllPaintingInWmPaint, true);
            // Needed so that OnNotifyMessage is called for window messages.
            this.SetStyle(ControlStyles.EnableNotifyMessage, true);

            View = View.Details;
            FullRowSelect = true;
        }

        /// <summary>
        /// 处理消息
        /// </summary>
        /// <param name="m"></param>
        protected override void OnNotifyMessage(Message m)
        {
            //Filter out the WM_ERASEBKGND message
            if (m.Msg != 0x14)
            {
                base.OnNotifyMessage(m);
            }
        }

        /// <summary>
        /// 增加设置VirtualListSize函数
        /// </summary>
        public new int VirtualListSize
        {
            get { return base.VirtualListSize; }
            set
            {
                // Going through zero first makes the control take the new size even when it equals
                // the current one, so a virtual list is refreshed after its data changes.
                base.VirtualListSize = 0;
                base.VirtualListSize = value;
            }
        }
    }
}
