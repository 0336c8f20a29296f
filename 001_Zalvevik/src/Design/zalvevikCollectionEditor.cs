/*
 * Edits collections in the designer and allows only one item to be selected at a time.
 * CreateCollectionForm keeps the dialog it makes, and EditValue checks that dialog: while it is
 * visible, an edit is passed to a fresh editor for the same collection type, so a second dialog
 * opens instead of the shown one being reused.
 */
namespace Zalvevik.Design
{
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    using System.ComponentModel.Design;
    using System.Drawing.Design;

    class zalvevikCollectionEditor : System.ComponentModel.Design.CollectionEditor
    {
        private CollectionForm m_collectionForm;
        private zalvevikCollectionEditor m_objEditor;

        public zalvevikCollectionEditor(Type objType) : base(objType)
        {
        }

        protected override bool CanSelectMultipleInstances()
        {
            return false;
        }

        protected override CollectionForm CreateCollectionForm()
        {
            m_collectionForm = base.CreateCollectionForm();

            return m_collectionForm;
        }

        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            object objReturn = null;

            // If there is a currently active property sheet, we need to do this recursively
            if (m_collectionForm != null &&  m_collectionForm.Visible)
            {
                // create a new editor for editing the children
                m_objEditor = new zalvevikCollectionEditor(CollectionType);

                objReturn = m_objEditor.EditValue(context, provider, value);
                // The nested editor is dropped once its dialog closes.
                m_objEditor = null;
            }
            else
            {
                objReturn=base.EditValue(context, provider, value);
            }

            return objReturn;
        }
    }
}
