// frmSelectLanguage: lists the program's languages (the neutral one and each satellite folder beside
// the program); OK makes the selected one the UI culture and tells the forms through MLRuntime.
#pragma once
#using <mscorlib.dll>
#using <System.dll>
#using <System.Drawing.dll>
#using <System.Windows.Forms.dll>

using namespace System;
using namespace System::Globalization;
using namespace System::IO;
using namespace System::Reflection;
using namespace System::Threading;
using namespace System::Windows::Forms;

public __gc class frmSelectLanguage : public Form
{
public:
    frmSelectLanguage()
    {
        String* sat = String::Concat(Assembly::GetExecutingAssembly()->GetName()->Name, S".resources.dll");
        String* dirs[] = Directory::GetDirectories(Application::StartupPath);
        lstLanguages = new ListBox();
        btOk = new Button();
        btCancel = new Button();
        Text = S"Select Language";
        ClientSize = System::Drawing::Size(260, 240);
        FormBorderStyle = System::Windows::Forms::FormBorderStyle::FixedDialog;
        lstLanguages->SetBounds(10, 10, 240, 185);
        lstLanguages->DisplayMember = S"NativeName";
        lstLanguages->Items->Add(CultureInfo::InvariantCulture);
        for (int i = 0; i < dirs->Length; i++)
            if (File::Exists(Path::Combine(dirs[i], sat))) lstLanguages->Items->Add(new CultureInfo(Path::GetFileName(dirs[i])));
        lstLanguages->SelectedItem = Thread::CurrentThread->CurrentUICulture;
        btOk->Text = S"OK";
        btOk->SetBounds(94, 205, 75, 23);
        btOk->DialogResult = DialogResult::OK;
        btOk->Click += new EventHandler(this, &frmSelectLanguage::btOk_Click);
        btCancel->Text = S"Cancel";
        btCancel->SetBounds(175, 205, 75, 23);
        btCancel->DialogResult = DialogResult::Cancel;
        Controls->Add(lstLanguages);
        Controls->Add(btOk);
        Controls->Add(btCancel);
        AcceptButton = btOk;
        CancelButton = btCancel;
    }

private:
    ListBox* lstLanguages;
    Button* btOk;
    Button* btCancel;

    void btOk_Click(Object* sender, EventArgs* e)
    {
        if (lstLanguages->SelectedItem != 0)
        {
            Thread::CurrentThread->CurrentUICulture = __try_cast<CultureInfo*>(lstLanguages->SelectedItem);
            MLRuntime::MLRuntime::BroadcastLanguageChanged();
        }
    }
};
