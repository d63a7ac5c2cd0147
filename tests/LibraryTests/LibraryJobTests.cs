/*
 * These xUnit tests drive the built library console program through a pseudo-terminal: typed keys
 * go to it, and the test checks both the drawn screen text and the data files it rewrites. The
 * constructor copies the shipped data into a fresh temp folder, starts the program under `script`
 * and Mono, and starts a background thread that appends all output to `screen`. `Send` moves
 * `mark` to the end of `screen` before writing keys, so `Expect` only matches text drawn after
 * those keys. `Lines` polls a data file until its lines match. Each test is one menu flow from the
 * login prompt.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Threading;
using Xunit;

/// <summary>
/// One test a job: the built program runs in a pseudo-terminal from a folder three
/// levels below a copy of the shipped data, and the keys a user types go to it.
/// </summary>
public class LibraryJobTests : IDisposable
{
    /// <summary>
    /// Down and Up are the xterm application-mode arrow key sequences; Enter is a carriage return,
    /// as a terminal sends it.
    /// </summary>
    const string Down = "\x1bOB", Up = "\x1bOA", Enter = "\r";
    const string B1 = "Лев Толстой, Война и мир, Эксмо, 2015, Роман, 1300";
    const string B2 = "Фёдор Достоевский, Преступление и наказание, АСТ, 2018, Роман, 592";
    const string B3 = "Александр Пушкин, Евгений Онегин, Азбука, 2016, Роман в стихах, 320";
    const string B4 = "Михаил Булгаков, Мастер и Маргарита, АСТ, 2019, Роман, 480";
    const string B5 = "Антон Чехов, Рассказы, Эксмо, 2017, Рассказы, 384";
    const string B6 = "Николай Гоголь, Мёртвые души, Азбука, 2014, Поэма, 352";
    /// <summary>
    /// The first book (B1) with its title replaced by the director test.
    /// </summary>
    const string Edited = "Лев Толстой, Анна Каренина, Эксмо, 2015, Роман, 1300";

    readonly string root = Path.Combine(Path.GetTempPath(), "library-" + Guid.NewGuid().ToString("N"));
    readonly string books, readers;
    readonly Process program;
    readonly StringBuilder screen = new StringBuilder();
    int mark;

    public LibraryJobTests()
    {
        // Climbs five folders from the test output folder to reach the repository root, then goes
        // into the program's shipped data folder.
        string shipped = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "src", "Проект_Библиотека", "Файлы для библиотеки"));
        foreach (string file in Directory.GetFiles(shipped, "*", SearchOption.AllDirectories))
        {
            // Keeps each file's path relative to the shipped folder, so subfolders are recreated
            // under the copy.
            string copy = Path.Combine(root, "Файлы для библиотеки", file.Substring(shipped.Length + 1));
            Directory.CreateDirectory(Path.GetDirectoryName(copy));
            File.Copy(file, copy);
        }
        books = Path.Combine(root, "Файлы для библиотеки", "Книги");
        readers = Path.Combine(root, "Файлы для библиотеки", "книги", "пользователи");
        // An empty bin/Debug/net48 folder under the temp root is used as the program's working
        // directory.
        string work = Path.Combine(root, "bin", "Debug", "net48");
        Directory.CreateDirectory(work);
        string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Проект_Библиотека.exe");
        // `script -q -c` runs the command in a pseudo-terminal and discards its log to /dev/null;
        // `stty` fixes a 130×45 screen so menus draw the same way every run, and MONO_IOMAP=all
        // lets Mono match file paths regardless of case and backslashes.
        var start = new ProcessStartInfo("script", "-qc \"stty cols 130 rows 45; MONO_IOMAP=all mono '" + exe + "'\" /dev/null")
        {
            WorkingDirectory = work,
            UseShellExecute = false,
            RedirectStandardInput = true,
            RedirectStandardOutput = true,
            StandardOutputEncoding = Encoding.UTF8,
        };
        start.EnvironmentVariables["LANG"] = "C.UTF-8";
        start.EnvironmentVariables["TERM"] = "xterm";
        program = Process.Start(start);
        new Thread(() =>
        {
            var buffer = new char[4096];
            int n;
            // Read returns 0 when the program's output closes, which ends this thread; the lock is
            // shared with Send and Expect.
            while ((n = program.StandardOutput.Read(buffer, 0, buffer.Length)) > 0)
                lock (screen) screen.Append(buffer, 0, n);
        }) { IsBackground = true }.Start();
        // Every test therefore starts at the login prompt.
        Expect("-Введите логин-");
    }

    public void Dispose()
    {
        if (!program.HasExited) program.Kill();
        Directory.Delete(root, true);
    }

    /// <summary>Types keys once the screen shows what must come before them.</summary>
    void Send(string keys)
    {
        // Moving the mark before writing keeps Expect from matching an earlier screen that already
        // contained the same text.
        lock (screen) mark = screen.Length;
        byte[] bytes = Encoding.UTF8.GetBytes(keys);
        program.StandardInput.BaseStream.Write(bytes, 0, bytes.Length);
        program.StandardInput.BaseStream.Flush();
    }

    /// <summary>Waits until text is drawn after the last keys sent.</summary>
    void Expect(string text)
    {
        Until(() => { lock (screen) return screen.ToString(mark, screen.Length - mark).Contains(text); }, "screen shows " + text);
    }

    static void Until(Func<bool> done, string what)
    {
        // Polls every 50 ms for up to 20 seconds, then checks once more so the assertion reports
        // the final state under the `what` message.
        DateTime deadline = DateTime.Now.AddSeconds(20);
        while (!done() && DateTime.Now < deadline) Thread.Sleep(50);
        Assert.True(done(), what);
    }

    void Lines(string file, params string[] expected)
    {
        // ReadAllLines drops line endings, so CRLF and LF files compare equal. A missing or locked
        // file throws an IOException, which counts as not yet matching. With no expected lines,
        // both sides join to an empty string, so an empty file matches.
        Until(() => { try { return string.Join("\n", File.ReadAllLines(file)) == string.Join("\n", expected); } catch (IOException) { return false; } }, file);
    }

    [Fact]
    public void WrongLoginIsRefusedAndARightOneOpensItsMenu()
    {
        Send("Гость" + Enter);
        Expect("Ошибка. Логина не существует.");
        Send(Enter);
        Expect("-Введите логин-");
        Send("Библиотекарь" + Enter);
        Expect("Книги на руках");
    }

    [Fact]
    public void DirectorAsksThePasswordAgainThenEditsAddsAndDeletesBooks()
    {
        Send("Директор" + Enter);
        Expect("-Введите пароль-");
        // The first password is refused and the prompt comes back; the second one opens the menu.
        Send("1234" + Enter);
        Expect("-Введите пароль-");
        Send("0000" + Enter);
        Expect("Редактировать книгу");
        // The fourth menu item lists the books; Enter picks the first one, and Down picks its
        // second field, the title.
        Send(Down + Down + Down + Enter);
        Expect("--КНИГИ--");
        Send(Enter);
        Expect("Какой элемент вы хотите редактировать?");
        Send(Down + Enter);
        Expect("Новый вариант:");
        Send(" Анна Каренина" + Enter);
        Expect("Выход");
        Send(Up + Enter);
        Expect("Добавить книгу");
        Lines(Path.Combine(books, "Все книги.txt"), Edited, B2, B3, B4, B5, B6);
        Send(Down + Enter);
        Expect("--Количество страниц--");
        // One value per prompt, in the order the prompts ask for them.
        Send("Иван Тургенев" + Enter + "Отцы и дети" + Enter + "Азбука" + Enter + "2020" + Enter + "Роман" + Enter + "288" + Enter);
        Expect("Удалить книгу");
        Send(Down + Down + Enter);
        Expect("--КНИГИ--");
        // Down picks the second book (B2), so it is removed, and the new book stays at the end of
        // the file.
        Send(Down + Enter);
        Lines(Path.Combine(books, "Все книги.txt"), Edited, B3, B4, B5, B6, "Иван Тургенев, Отцы и дети, Азбука, 2020, Роман, 288");
    }

    [Fact]
    public void LibrarianLendsABookAndTakesOneBack()
    {
        Send("Библиотекарь" + Enter);
        Expect("Выдача книг");
        Send(Down + Down + Down + Enter);
        Expect("-ПОЛЬЗОВАТЕЛИ-");
        Send(Enter);
        Expect("--КНИГИ НА ХРАНЕНИИ--");
        Send(Enter);
        // The first stored book (B1) is moved from storage to Иванов Иван's file and appended to
        // the on-loan list.
        Lines(Path.Combine(readers, "Иванов Иван.txt"), B2, B1);
        Lines(Path.Combine(books, "Книги на руках.txt"), B2, B4, B1);
        Lines(Path.Combine(books, "Книги на хранении.txt"), B3, B5, B6);

        TakeBackForPetrova();
        // Her only book, B4, leaves the on-loan list and is appended to storage.
        Lines(Path.Combine(readers, "Петрова Анна.txt"));
        Lines(Path.Combine(books, "Книги на руках.txt"), B2, B1);
        Lines(Path.Combine(books, "Книги на хранении.txt"), B3, B5, B6, B4);

        // Петрова Анна's file is empty now: taking back a book for her shows an empty list.
        TakeBackForPetrova();
        Expect("Приём книг");
        // The second book on loan is now B1, so it is the one moved back to storage.
        Lines(Path.Combine(books, "Книги на руках.txt"), B2);
        Lines(Path.Combine(books, "Книги на хранении.txt"), B3, B5, B6, B4, B1);
    }

    /// <summary>"Приём книг": the second reader, the second book on loan, then the first line of her
    /// own list.</summary>
    void TakeBackForPetrova()
    {
        Expect("Приём книг");
        // The fifth menu item takes books back.
        Send(Down + Down + Down + Down + Enter);
        Expect("-ПОЛЬЗОВАТЕЛИ-");
        Send(Down + Enter);
        Expect("--КНИГИ НА РУКАХ--");
        Send(Down + Enter);
        Expect("--Выберете книгу для удаления--");
        Send(Enter);
    }

    [Fact]
    public void ReaderSeesTheirBooksAndAnUnknownOrEscapingNameIsRefused()
    {
        Send("Пользователь" + Enter);
        Expect("Мои книги");
        Send(Enter);
        Expect("-Введите имя пользователя-");
        Send("Петрова Анна" + Enter);
        Expect(B4);
        Send(Enter);
        Expect("Мои книги");
        Send(Enter);
        Expect("-Введите имя пользователя-");
        Send("Никто" + Enter);
        Expect("Ошибка. Такого пользователя не существует...");
        Send(Enter);
        Expect("Мои книги");
        Send(Enter);
        Expect("-Введите имя пользователя-");
        // A name that climbs out of the readers folder into another data file must be refused the
        // same way as an unknown name.
        Send(@"..\..\Книги\Список читателей" + Enter);
        Expect("Ошибка. Такого пользователя не существует...");
    }
}
