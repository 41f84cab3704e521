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

public __gc class frmSelectLanguage : public System::Windows::Forms::Form
{
public:
    frmSelectLanguage(void)
    {
        InitializeComponent();
        String* sat = String::Concat(Assembly::GetExecutingAssembly()->GetName()->Name, S".resources.dll");
        String* dirs[] = Directory::GetDirectories(Application::StartupPath);
        lstLanguages->Items->Add(CultureInfo::InvariantCulture);
        for (int i = 0; i < dirs->Length; i++)
            if (File::Exists(Path::Combine(dirs[i], sat))) lstLanguages->Items->Add(new CultureInfo(Path::GetFileName(dirs[i])));
        lstLanguages->SelectedItem = Thread::CurrentThread->CurrentUICulture;
    }

protected:
    void Dispose(Boolean disposing)
    {
        if (disposing && components)
        {
            components->Dispose();
        }
        __super::Dispose(disposing);
    }
private: System::Windows::Forms::ListBox *  lstLanguages;
private: System::Windows::Forms::Button *  btOk;
private: System::Windows::Forms::Button *  btCancel;

private:
    /// <summary>
    /// Required designer variable.
    /// </summary>
    System::ComponentModel::Container * components;

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    void InitializeComponent(void)
    {
        System::Resources::ResourceManager *  resources = new System::Resources::ResourceManager(__typeof(frmSelectLanguage));
        this->lstLanguages = new System::Windows::Forms::ListBox();
        this->btOk = new System::Windows::Forms::Button();
        this->btCancel = new System::Windows::Forms::Button();
        this->SuspendLayout();
        //
        // lstLanguages
        //
        this->lstLanguages->DisplayMember = S"NativeName";
        this->lstLanguages->Location = (*__try_cast<__box System::Drawing::Point *  >(resources->GetObject(S"lstLanguages.Location")));
        this->lstLanguages->Name = S"lstLanguages";
        this->lstLanguages->Size = (*__try_cast<__box System::Drawing::Size *  >(resources->GetObject(S"lstLanguages.Size")));
        this->lstLanguages->TabIndex = (*__try_cast<__box System::Int32 *  >(resources->GetObject(S"lstLanguages.TabIndex")));
        //
        // btOk
        //
        this->btOk->DialogResult = System::Windows::Forms::DialogResult::OK;
        this->btOk->Location = (*__try_cast<__box System::Drawing::Point *  >(resources->GetObject(S"btOk.Location")));
        this->btOk->Name = S"btOk";
        this->btOk->Size = (*__try_cast<__box System::Drawing::Size *  >(resources->GetObject(S"btOk.Size")));
        this->btOk->TabIndex = (*__try_cast<__box System::Int32 *  >(resources->GetObject(S"btOk.TabIndex")));
        this->btOk->Text = resources->GetString(S"btOk.Text");
        this->btOk->Click += new System::EventHandler(this, &frmSelectLanguage::btOk_Click);
        //
        // btCancel
        //
        this->btCancel->DialogResult = System::Windows::Forms::DialogResult::Cancel;
        this->btCancel->Location = (*__try_cast<__box System::Drawing::Point *  >(resources->GetObject(S"btCancel.Location")));
        this->btCancel->Name = S"btCancel";
        this->btCancel->Size = (*__try_cast<__box System::Drawing::Size *  >(resources->GetObject(S"btCancel.Size")));
        this->btCancel->TabIndex = (*__try_cast<__box System::Int32 *  >(resources->GetObject(S"btCancel.TabIndex")));
        this->btCancel->Text = resources->GetString(S"btCancel.Text");
        //
        // frmSelectLanguage
        //
        this->AcceptButton = this->btOk;
        this->AutoScaleBaseSize = System::Drawing::Size(5, 13);
        this->CancelButton = this->btCancel;
        this->ClientSize = (*__try_cast<__box System::Drawing::Size *  >(resources->GetObject(S"$this.ClientSize")));
        this->Controls->Add(this->btCancel);
        this->Controls->Add(this->btOk);
        this->Controls->Add(this->lstLanguages);
        this->FormBorderStyle = System::Windows::Forms::FormBorderStyle::FixedDialog;
        this->Name = S"frmSelectLanguage";
        this->Text = resources->GetString(S"$this.Text");
        this->ResumeLayout(false);

    }

    void btOk_Click(Object* sender, EventArgs* e)
    {
        if (lstLanguages->SelectedItem != 0)
        {
            Thread::CurrentThread->CurrentUICulture = __try_cast<CultureInfo*>(lstLanguages->SelectedItem);
            MLRuntime::MLRuntime::BroadcastLanguageChanged();
        }
    }
};
