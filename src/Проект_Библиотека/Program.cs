/*
 * Runs a console library with three roles picked by a typed login: a director who manages the
 * catalogue of all books, a librarian who issues and takes back books, and a reader who views
 * their own list. FillAll loads four text files line by line into four static string arrays, which
 * every menu reads. Changes are written back to the files, and then either the affected arrays are
 * re-read from disk or the edited element is updated in place. Each reader also has a separate
 * text file named after them in a users folder, which is opened only when needed. Screens are
 * drawn with FillFrame boxes, and lists are picked through SelectFor or SelectForLib on top of
 * Draw. Free text is read key by key by small input loops that redraw the typed string in place.
 */
using System;
using System.IO;

namespace Проект_Библиотека
{
    /// <summary>
    /// All state is held in static fields, and all methods are static, so every screen shares the
    /// same four arrays and the same console cursor and colours.
    /// </summary>
    class Program
    {
        /// <summary>
        /// The path is relative and is resolved against the process's current working directory
        /// each time a file is opened. It climbs three folders up before entering the data folder.
        /// This file holds the full catalogue, one book per line.
        /// </summary>
        static string linkForAllbooks = @"..\..\..\Файлы для библиотеки\Книги\Все книги.txt";
        /// <summary>
        /// Holds one reader name per line. A name picked from this list is also used to build the
        /// path of that reader's own file, so each entry here needs a matching file in the users
        /// folder.
        /// </summary>
        static string linkForUsers = @"..\..\..\Файлы для библиотеки\Книги\Список читателей.txt";
        /// <summary>
        /// Holds the books currently in storage, one per line. Issuing a book removes a line here,
        /// and taking a book back appends one.
        /// </summary>
        static string linkForBooksInLibr = @"..\..\..\Файлы для библиотеки\Книги\Книги на хранении.txt";
        /// <summary>
        /// Holds the books currently out with readers, one per line. This is the mirror of the
        /// storage file: issuing appends a line here and taking a book back removes one.
        /// </summary>
        static string linkForBooksOut = @"..\..\..\Файлы для библиотеки\Книги\Книги на руках.txt";
        /// <summary>
        /// Each array holds one file line per element, in file order. The FillArrayOf methods
        /// replace the whole array with a new one, so an index taken before a reload refers to the
        /// old contents unless the file was left unchanged.
        /// </summary>
        static string[] AllBooks;
        static string[] Users;
        static string[] BooksInLibrary;
        static string[] UsersBooksOut;

        /// <summary>
        /// заполняет массивы с данными
        /// </summary>
        static void FillAll()
        {
            // The four loads are independent of each other. FillAll is called again after every
            // issue or return, so all four arrays are re-read even when only one or two files
            // changed.
            FillArrayOfAllBooks(linkForAllbooks);
            FillArrayOfUsers(linkForUsers);
            FillArrayOfBooksInLibr(linkForBooksInLibr);
            FillArrayOfUsersBooksOut(linkForBooksOut);
        }

        /// <summary>
        /// Заполнение массива данными из файла.
        /// Проходит два раза по файлу. 1 - чтобы определить размер массива. 2 - для записи в массив.
        /// </summary>
        /// <param name="link">Ссылка на файл, откуда заполняется массив </param>
        static void FillArrayOfAllBooks(string link)
        {
            // FileMode.Open throws FileNotFoundException when the file is missing, so the program
            // cannot start without all four files present.
            FileStream file = new FileStream(link, FileMode.Open);
            StreamReader sreader = new StreamReader(file);
            int count = 0;

            // The first pass only counts lines, so the array can be allocated at its exact size.
            // For example, a file with three lines gives count 3. An empty file gives 0, which
            // produces an empty array and makes the second loop do nothing.
            while(!sreader.EndOfStream)
            {
                sreader.ReadLine();
                count++;
            }
            // The reader and stream are closed and then reopened, so the second pass starts again
            // from the first line. Closing also releases the file before the new FileStream opens
            // it.
            sreader.Close();
            file.Close();

            file = new FileStream(link, FileMode.Open);
            sreader = new StreamReader(file);
            // The array length equals the counted lines, so the loop below calls ReadLine exactly
            // that many times.
            AllBooks = new string[count];
            for(int i = 0; i < AllBooks.Length; i ++)
            {
                // ReadLine strips the line terminator, so each element is the bare text of one
                // line.
                AllBooks[i] = sreader.ReadLine();
            }
            sreader.Close();
            file.Close();

        }

        /// <summary>
        /// Заполнение массива данными из файла.
        /// </summary>
        /// <param name="link">Ссылка на файл, откуда заполняется массив </param>
        static void FillArrayOfUsers(string link)
        {
            // Uses the same count-then-read pattern as FillArrayOfAllBooks and fills Users. A
            // missing file throws from FileMode.Open.
            FileStream file = new FileStream(link, FileMode.Open);
            StreamReader sreader = new StreamReader(file);
            int count = 0;

            while (!sreader.EndOfStream)
            {
                sreader.ReadLine();
                count++;
            }
            sreader.Close();
            file.Close();

            file = new FileStream(link, FileMode.Open);
            sreader = new StreamReader(file);
            Users = new string[count];
            for (int i = 0; i < Users.Length; i++)
            {
                Users[i] = sreader.ReadLine();
            }
            sreader.Close();
            file.Close();
        }

        /// <summary>
        /// Заполнение массива данными из файла.
        /// </summary>
        /// <param name="link">Ссылка на файл, откуда заполняется массив </param>
        static void FillArrayOfUsersBooksOut(string link)
        {
            // Uses the same two-pass pattern and fills UsersBooksOut. The issue and return flows
            // index into this array, so it must be reloaded whenever its file is rewritten.
            FileStream file = new FileStream(link, FileMode.Open);
            StreamReader sreader = new StreamReader(file);
            int count = 0;

            while (!sreader.EndOfStream)
            {
                sreader.ReadLine();
                count++;
            }
            sreader.Close();
            file.Close();

            file = new FileStream(link, FileMode.Open);
            sreader = new StreamReader(file);
            UsersBooksOut = new string[count];
            for (int i = 0; i < UsersBooksOut.Length; i++)
            {
                UsersBooksOut[i] = sreader.ReadLine();
            }
            sreader.Close();
            file.Close();
        }

        /// <summary>
        /// Заполнение массива данными из файла.
        /// </summary>
        /// <param name="link">Ссылка на файл, откуда заполняется массив </param>
        static void FillArrayOfBooksInLibr(string link)
        {
            // Uses the same two-pass pattern and fills BooksInLibrary from the storage file.
            FileStream file = new FileStream(link, FileMode.Open);
            StreamReader sreader = new StreamReader(file);
            int count = 0;

            while (!sreader.EndOfStream)
            {
                sreader.ReadLine();
                count++;
            }
            sreader.Close();
            file.Close();

            file = new FileStream(link, FileMode.Open);
            sreader = new StreamReader(file);
            BooksInLibrary = new string[count];
            for (int i = 0; i < BooksInLibrary.Length; i++)
            {
                BooksInLibrary[i] = sreader.ReadLine();
            }
            sreader.Close();
            file.Close();
        }

        /// <summary>
        /// Возвращает строку. Информацию по разделам (автор, название книги и тд).
        /// </summary>
        /// <returns> Возвращает строку, введённую пользователем. Для более подходящего размещения строк, имеется перемещение курсора и стирание строки.</returns>
        static string PartsOfBookInfo()
        {
            // Callers position the cursor inside an input frame before calling, and the current
            // cursor position becomes the fixed start of the edited text.
            Console.CursorVisible = true; //включить видимость курсора
            string result = ""; //строка, которая будет возвращена
            int left = Console.CursorLeft; //сча курсор слева
            int top = Console.CursorTop;   //сча курсор сверху
            // shag is the column just past the last typed character. The code keeps shag equal to
            // left plus result.Length: typing adds one to both, and Backspace removes one from
            // both.
            int shag = left; //точка слева от строки
            while(true)
            {
                // ReadKey without arguments echoes the key at the cursor. The redraw below writes
                // result over that echo.
                ConsoleKeyInfo key = Console.ReadKey(); //считывает нажатую клавишу  
                char symbol = key.KeyChar; //возвращает символ в типе char, нажатой клавиши 
                //проверка бл быть не упроавляющим символом
                if (Char.IsControl(symbol))
                {
                    // Enter and Backspace produce control characters, so they reach this switch.
                    // Arrow keys, Tab and Escape are also control characters here, but they match
                    // no case and are ignored.
                    switch (key.Key)
                    {
                        //если нажат ввод, то вернуть строку
                        case ConsoleKey.Enter:
                            {
                                return result;
                            }
                        //если нажат Backspace, то сдвинуть точку назад. 
                        case ConsoleKey.Backspace:
                            {
                                // This guard stops Backspace on empty input, where Remove would
                                // otherwise be given index -1.
                                if (shag > left)
                                {
                                    shag -= 1;
                                    result = result.Remove(result.Length - 1, 1);
                                }
                                Console.SetCursorPosition(left, top);
                                // The trailing space erases the removed character. For example,
                                // with left 6 and result "ab", Backspace leaves "a" and shag 7.
                                // The code then writes "a " at column 6 and returns the cursor to
                                // column 7.
                                Console.Write(result + " ");
                                Console.SetCursorPosition(shag, top);
                                break;
                            }

                    }
                }
                else
                {
                    // Any non-control character is accepted, and no length limit is applied in
                    // this method.
                    result += symbol.ToString(); //конвертит любое значение в строку...
                    shag += 1;
                    // The whole string is rewritten from the start column rather than just the new
                    // character, so the echo from ReadKey is covered by the same text.
                    Console.SetCursorPosition(left, top);
                    Console.Write(result);
                }
            }
        }

        /// <summary>
        /// Заполнить рамкой
        /// </summary>
        /// <param name="left">Точка слева, откуда будет достраиваться рамка</param>
        /// <param name="top">Точка сверху, откуда будет достраиваться рамка</param>
        /// <param name="width">Ширина рамки</param>
        /// <param name="height">Высота рамки</param>
        static void FillFrame(int left, int top, int width, int height)
        {
            // right and bottom are inclusive end positions. For example, FillFrame(2, 2, 28, 8)
            // places corners at columns 2 and 29 and rows 2 and 9.
            int right = left + width - 1; //точка справа
            int bottom = top + height - 1; //точка снизу
            Console.SetCursorPosition(left, top);
            Console.Write("╔");
            Console.SetCursorPosition(right, top);
            Console.Write("╗");
            Console.SetCursorPosition(left, bottom);
            Console.Write("╚");
            Console.SetCursorPosition(right, bottom);
            Console.Write("╝");

            // width must be at least 2, because a negative count makes the string constructor
            // throw ArgumentOutOfRangeException. With width 28 the horizontal border is 26
            // characters between the corners.
            string border = new string('═', width - 2);
            Console.SetCursorPosition(left + 1, top);
            Console.Write(border);
            Console.SetCursorPosition(left + 1, bottom);
            Console.Write(border);

            string line = new string(' ', width - 2);
            // Interior rows are overwritten with spaces, so drawing a frame also blanks whatever
            // was inside it. That is why callers draw frames first and then write text into them.
            // With height 8 this loop fills rows top+1 to top+6. With height 2 or less it does
            // nothing.
            for (int i = 1; i < height - 1; i++)
            {
                Console.SetCursorPosition(left, top + i);
                Console.Write("║" + line + "║");
            }
        }

        /// <summary>
        /// Запрашивает имя пользователя
        /// </summary>
        /// <returns>Возвращает строку с именем пользователя</returns>
        static string UserName()
        {
            // Draws its own prompt and then runs the same key loop as PartsOfBookInfo. The screen
            // is not cleared here; the caller does that first.
            Console.CursorVisible = true;
            Console.SetCursorPosition(2, 0);
            Console.WriteLine("------БИБЛИОТЕКА------");
            // The outer box spans columns 2 to 29, and the inner box's middle row 5 is the input
            // line. The cursor is placed at column 4 of that row below.
            FillFrame(2, 2, 28, 8);
            FillFrame(3, 4, 25, 3);

            Console.SetCursorPosition(3, 3);
            Console.WriteLine("-Введите имя пользователя-");
            Console.SetCursorPosition(4, 5);

            string result = ""; //строка, которая будет возвращена
            // left and top are read after the SetCursorPosition call above, so they are 4 and 5
            // for this screen.
            int left = Console.CursorLeft; //сча курсор слева
            int top = Console.CursorTop;   //сча курсор сверху
            int shag = left; //точка слева от строки
            while (true)
            {
                ConsoleKeyInfo key = Console.ReadKey(); //считывает нажатую клавишу  
                char symbol = key.KeyChar; //возвращает символ в типе char, нажатой клавиши 
                //проверка бл быть не упроавляющим символом
                if (Char.IsControl(symbol))
                {
                    // Enter returns the name as typed, with no trimming. Other control keys
                    // besides Backspace are ignored.
                    switch (key.Key)
                    {
                        //если нажат ввод, то вернуть строку
                        case ConsoleKey.Enter:
                            {
                                return result;
                            }
                        //если нажат Backspace, то сдвинуть точку назад. 
                        case ConsoleKey.Backspace:
                            {
                                // Backspace handling works as in PartsOfBookInfo: the guard
                                // protects empty input, and the trailing space erases the last
                                // character on screen.
                                if (shag > left)
                                {
                                    shag -= 1;
                                    result = result.Remove(result.Length - 1, 1);
                                }
                                Console.SetCursorPosition(left, top);
                                Console.Write(result + " ");
                                Console.SetCursorPosition(shag, top);
                                break;
                            }

                    }
                }
                else
                {
                    result += symbol.ToString(); //конвертит любое значение в строку...
                    shag += 1;
                    Console.SetCursorPosition(left, top);
                    Console.Write(result);
                }
            }
        }

        /// <summary>
        /// Прорисовывает выбор
        /// </summary>
        /// <param name="x">Точка слева, откуда начинается обводка меню</param>
        /// <param name="y">Точка сверху, откуда начинается обводка меню</param>
        /// <param name="menu">Сканируемое меню</param>
        /// <param name="active">Выбираемый пользователем элемент</param>
        static void Draw(int x, int y, string[] menu, int active)
        {
            // Every item is rewritten each time, which clears the highlight from the previously
            // active row before the new one is drawn.
            for (int i = 0; i < menu.Length; i++)
            {
                Console.SetCursorPosition(x, y + i);
                Console.WriteLine(menu[i]);
            }
            // An empty list has no item to highlight.
            if (menu.Length == 0) return;
            // The active row is written a second time over itself with a dark blue background. The
            // background is then set to Black, not to whatever colour it had before. active must
            // be between 0 and menu.Length - 1 here.
            Console.BackgroundColor = ConsoleColor.DarkBlue;
            Console.SetCursorPosition(x, y + active);
            Console.WriteLine(menu[active]);
            Console.BackgroundColor = ConsoleColor.Black;

        }

        /// <summary>
        /// Выбор 
        /// </summary>
        /// <param name="x">Точка слева, откуда начинается обводка меню</param>
        /// <param name="y">Точка сверху, откуда начинается обводка меню</param>
        /// <param name="menu">Сканируемое меню</param>
        /// <returns>Номер выбранного элемента меню</returns>
        static int SelectFor(int x, int y, string[] menu)
        {
            // Selection always starts at the first item each time a menu opens.
            int active = 0;
            while (true)
            {     
                // The menu is redrawn before every key read, so the highlight follows each change
                // to active.
                Draw(x, y, menu, active);
                ConsoleKeyInfo keyInfo = Console.ReadKey();
            
                switch (keyInfo.Key)
                {
                    case ConsoleKey.UpArrow:
                        {
                            // Up and Down wrap around. With six items, Up on item 0 moves to item
                            // 5, and Down on item 5 moves back to item 0.
                            if(active > 0)
                            {
                                active -= 1;
                            }
                            else { active = menu.Length - 1; }
                            break;
                        }
                    case ConsoleKey.DownArrow:
                        {
                            if (active < (menu.Length - 1))
                            {
                                active += 1;
                            }
                            else { active = 0; }
                            break;
                        }
                    // Any key other than Up, Down and Enter leaves active unchanged and just
                    // causes a redraw.
                    case ConsoleKey.Enter:
                        {
                            // On an empty menu, Up sets active to -1 and Down resets it to 0, so
                            // the value returned is not a valid index. That is why callers check
                            // the array length after this returns.
                            return active;
                        }
                }
            }
        }

        /// <summary>
        /// Выбор 
        /// </summary>
        /// <param name="x">Точка слева, откуда начинается обводка меню</param>
        /// <param name="y">Точка сверху, откуда начинается обводка меню</param>
        /// <param name="menu">Сканируемое меню</param>
        /// <returns>Выбранный элемент меню</returns>
        static string SelectForLib(int x, int y, string[] menu)
        {
            // Navigation is the same as in SelectFor, but this returns the chosen text instead of
            // its index. It is used where the item itself, a reader name, is needed to build a
            // file path.
            int active = 0;
            while (true)
            {
                Draw(x, y, menu, active);
                ConsoleKeyInfo keyInfo = Console.ReadKey();

                switch (keyInfo.Key)
                {
                    case ConsoleKey.UpArrow:
                        {
                            if (active > 0)
                            {
                                active -= 1;
                            }
                            else { active = menu.Length - 1; }
                            break;
                        }
                    case ConsoleKey.DownArrow:
                        {
                            if (active < (menu.Length - 1))
                            {
                                active += 1;
                            }
                            else { active = 0; }
                            break;
                        }
                    case ConsoleKey.Enter:
                        {
                            // The item's text is returned as it stands, so it is used exactly as
                            // written in the readers file.
                            return menu[active];
                        }
                }
            }
        }

        /// <summary>
        /// Пароль от аккаунта директора
        /// </summary>
        /// <returns> Возвращает запроошенный пароль </returns>
        static string DirectorPass()
        {
            // Unlike UserName and Login, this clears the screen itself, so each failed password
            // attempt redraws a fresh prompt.
            Console.Clear();
            Console.SetCursorPosition(2, 0);
            Console.WriteLine("------БИБЛИОТЕКА------");
            FillFrame(2, 2, 18, 8);
            FillFrame(3, 4, 16, 3);

            Console.SetCursorPosition(3, 3);
            Console.WriteLine("-Введите пароль-");
            Console.SetCursorPosition(4, 5);

            string result = ""; //строка, которая будет возвращена
            // hiddenStr always has the same length as result and is the only text drawn, so the
            // typed characters are shown as stars.
            string hiddenStr = ""; //строка со звёздочками для отображения
            int left = Console.CursorLeft; //сча курсор слева
            int top = Console.CursorTop;   //сча курсор сверху
            int shag = left; //точка слева от строки
            while (true)
            {
                ConsoleKeyInfo key = Console.ReadKey(); //считывает нажатую клавишу  
                char symbol = key.KeyChar; //возвращает символ в типе char, нажатой клавиши 

                //проверка бл быть не упроавляющим символом
                if (Char.IsControl(symbol))
                {
                    switch (key.Key)
                    {
                        //если нажат Backspace, то сдвинуть точку назад. 
                        case ConsoleKey.Backspace:
                            {
                                if (shag > left)
                                {
                                    shag -= 1;
                                    hiddenStr = hiddenStr.Remove(hiddenStr.Length - 1, 1);
                                    result = result.Remove(result.Length - 1, 1);
                                }
                                // After this break, the write at the end of the loop runs too and
                                // leaves the cursor right after the remaining stars.
                                Console.SetCursorPosition(left, top);
                                Console.Write(hiddenStr + " ");
                                break;
                            }
                        //если нажат ввод, то вернуть строку
                        case ConsoleKey.Enter:
                            {  
                                return result;
                            }
                    }
                }
                else 
                {
                    // Input is capped by column. left is 4 here, so shag can rise at most to 15,
                    // which allows 11 characters. Further printable keys are dropped from result.
                    if (shag < 15)
                    {
                        shag += 1;
                        Console.SetCursorPosition(shag, top);
                        result += symbol.ToString(); //конвертит любое значение в строку...
                        hiddenStr += "*";
                    }
                }
                // This runs after every key except Enter, so the star string is redrawn and the
                // cursor ends at left plus the number of stars.
                Console.SetCursorPosition(left, top);
                Console.Write(hiddenStr);               
            }
        }

        /// <summary>
        /// Shows the old value of one book field and reads a replacement in a box starting at
        /// column 55. For example, widht 30 gives an outer box over columns 55 to 84 and an inner
        /// input box over columns 57 to 83. widht must be at least 5 so the inner frame's width
        /// stays at least 2.
        /// </summary>
        static string ElementRadactor(int widht, string element)
        {
            FillFrame(55, 2, widht, 15);
            Console.SetCursorPosition(57, 4);
            Console.WriteLine("Старый вариант:");
            Console.SetCursorPosition(57, 5);
            Console.WriteLine(element);
            Console.SetCursorPosition(57, 8);
            Console.WriteLine("Новый вариант:");
            FillFrame(57, 9, widht - 3, 3);
            Console.SetCursorPosition(58, 10);
            // The cursor is placed on the inner box's middle row before the call, so typing starts
            // at column 58, row 10.
            return PartsOfBookInfo();
        }

        /// <summary>
        /// Меню директора, список возможных задач.
        /// </summary>
        static void Director()
        {
            // The password prompt repeats until the entered text equals the literal compared here.
            // There is no way back to the login screen from this loop.
            while (DirectorPass() != "0000")
            {
            }    
            // active is cleared only by the exit item, which returns control to Main and then to
            // the login screen.
            bool active = true;
            
            while (active)
            {            
                Console.CursorVisible = false;
                Console.Clear();
                FillFrame(2, 2, 26, 10);
                // The six entries are indexed 0 to 5, and those indexes match the case labels
                // below.
                string[] DirectorMenu = { "Сведенья о книгах", "Добавить книгу", "Удалить книгу", "Редактировать книгу", "Сведенья о пользователях", "Выйти" };
                int active_element = SelectFor(3, 3, DirectorMenu);
                switch (active_element)
                {
                    //вывод всех книг
                    case 0:
                        {
                            Console.Clear();
                            // This is a view-only list: the index SelectFor returns is discarded,
                            // and Enter just returns to the menu.
                            FillFrame(2, 2, 110, 35);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("--КНИГИ--");
                            FillFrame(3, 4, 105, 30);
                            SelectFor(4, 5, AllBooks); 
                            break;
                        }
                    //добавить новую книгу
                    case 1:
                        {
                            // The six fields are, in order: author, title, publisher, year, genre
                            // and page count. The frames drawn below put each input line two rows
                            // under its label.
                            string[] NewBook = new string[6];
                            Console.Clear();
                            FillFrame(2, 2, 80, 35);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("--Заполните поля--");
                            FillFrame(3, 4, 70, 30);
                            Console.SetCursorPosition(5, 5);
                            Console.Write("--ФИО автора--");
                            FillFrame(5, 6, 25, 3);
                            Console.SetCursorPosition(5, 9);
                            Console.Write("--Название--");
                            FillFrame(5, 10, 30, 3);
                            Console.SetCursorPosition(5, 13);
                            Console.Write("--Издательство--");
                            FillFrame(5, 14, 20, 3);
                            Console.SetCursorPosition(5, 17);
                            Console.Write("--Год издания--");
                            FillFrame(5, 18, 8, 3);
                            Console.SetCursorPosition(5, 21);
                            Console.Write("--Жанр--");
                            FillFrame(5, 22, 18, 3);
                            Console.SetCursorPosition(5, 25);
                            Console.Write("--Количество страниц--");
                            FillFrame(5, 26, 8, 3);
                            Console.SetCursorPosition(6, 7);
                            // Each call starts typing at the column and row set just before it,
                            // which is the middle row of the matching frame.
                            NewBook[0] = PartsOfBookInfo(); //ФИО автора
                            Console.SetCursorPosition(6, 11);
                            NewBook[1] = PartsOfBookInfo(); //Название книги
                            Console.SetCursorPosition(6, 15);
                            NewBook[2] = PartsOfBookInfo(); //Издательство
                            Console.SetCursorPosition(6, 19);
                            NewBook[3] = PartsOfBookInfo(); //Год издания
                            Console.SetCursorPosition(6, 23);
                            NewBook[4] = PartsOfBookInfo(); //Жанр
                            Console.SetCursorPosition(6, 27);
                            NewBook[5] = PartsOfBookInfo(); //Количество страниц
                            // Fields are joined with a comma and a space. The edit case later
                            // splits on the comma alone, so every field after the first keeps a
                            // leading space.
                            string NbBook = String.Join(", ", NewBook); //Разделяет элементы массива запятой и пробелом для строки: "элемент {1},...,элемент {i}".

                            //Добавляет в массив новую книгу
                            string[] NArr = new string[AllBooks.Length + 1];
                            // All existing lines are copied, and the last slot is left for the new
                            // book, so new books always go at the end of the catalogue.
                            for (int i = 0; i < NArr.Length - 1; i++)
                            {
                                NArr[i] = AllBooks[i];
                            }
                            NArr[NArr.Length - 1] = NbBook;

                            //добавляет новую книгу в файл
                            FileStream file = new FileStream(linkForAllbooks, FileMode.Create);
                            // FileMode.Create truncates an existing file, so afterwards the file
                            // holds exactly the lines of NArr.
                            StreamWriter swriter = new StreamWriter(file);
                            for (int i = 0; i < NArr.Length; i++)
                            {
                                swriter.WriteLine(NArr[i]);
                            }
                            swriter.Close();
                            file.Close();

                            // Re-reading from disk replaces AllBooks with a new array that now
                            // includes the added line.
                            FillArrayOfAllBooks(linkForAllbooks); //Для перезаписи массива AllBooks с новыми данными
                            break;
                        }
                    //удалить книгу
                    case 2:
                        {
                            Console.Clear();
                            FillFrame(2, 2, 110, 35);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("--КНИГИ--");
                            FillFrame(3, 4, 105, 30);
                            // The catalogue is drawn as a picker, and the returned index chooses
                            // the line to remove.
                            active_element = SelectFor(4, 5, AllBooks); //перезапись выбраного элемента
                            // The length check prevents creating an array of size -1 and using the
                            // invalid index an empty picker returns.
                            if (AllBooks.Length == 0) break;

                            //перезаписывает в новый массив без выбранного элемента
                            string[] NArr = new string[AllBooks.Length - 1];
                            // The two loops copy everything except the chosen line. For example,
                            // with four books and index 1, NArr gets elements 0, 2 and 3.
                            for (int i = 0; i < active_element; i++)
                            {
                                NArr[i] = AllBooks[i];
                            }
                            for (int i = active_element; i < NArr.Length; i++)
                            {
                                NArr[i] = AllBooks[i + 1];
                            }

                            //перезаписывает файл
                            FileStream file = new FileStream(linkForAllbooks, FileMode.Create);
                            // FileMode.Create truncates the file, and the shortened list is
                            // written back in order.
                            StreamWriter swriter = new StreamWriter(file);
                            for (int i = 0; i < NArr.Length; i++)
                            {
                                swriter.WriteLine(NArr[i]);
                            }
                            swriter.Close();
                            file.Close();

                            FillArrayOfAllBooks(linkForAllbooks); //Для перезаписи массива AllBooks с новыми данными
                            break;
                        }
                    //полностью изменить иноформацию о книге
                    case 3:
                        {                      
                            // radactor is local to this case, so it is true again each time the
                            // edit item is chosen from the menu.
                            bool radactor = true;
                            // This outer loop runs only once: the break after the editing loop
                            // leaves it, and an empty catalogue leaves it earlier.
                            while (true)
                            {
                                Console.Clear();
                                FillFrame(2, 2, 110, 35);
                                Console.SetCursorPosition(3, 3);
                                Console.WriteLine("--КНИГИ--");
                                FillFrame(3, 4, 105, 30);
                                int activeBook = SelectFor(4, 5, AllBooks); //Выбор книги для редактирования
                                if (AllBooks.Length == 0) break;

                                //Окно редактирования элемента списка 
                                while (radactor)
                                {
                                    // Splitting on a comma alone keeps the leading spaces added by
                                    // the add case. Joining back with a comma therefore reproduces
                                    // the original spacing. For example, "A, B" splits into "A"
                                    // and " B" and rejoins to "A, B". A field that itself contains
                                    // a comma becomes two menu items.
                                    string[] menuBook = AllBooks[activeBook].Split(',');
                                    // The extra slot holds the exit item, so the edit menu always
                                    // has one more entry than the book has fields.
                                    string[] chengeMenu = new string[menuBook.Length + 1]; //Создаётся массив элементов редактируемой книги
                                    for (int i = 0; i < chengeMenu.Length - 1; i++)
                                    {
                                        chengeMenu[i] = menuBook[i];
                                    }
                                    chengeMenu[chengeMenu.Length - 1] = "Выход";
                                    Console.Clear();
                                    FillFrame(2, 2, 50, 20);
                                    FillFrame(4, 4, 45, 16);
                                    Console.SetCursorPosition(5, 3);
                                    Console.WriteLine("Какой элемент вы хотите редактировать?");
                                    int choice = SelectFor(5, 7, chengeMenu);
                                    // The exit item is remapped to 6 so case 6 handles it for any
                                    // field count. For example, a line with four fields gives an
                                    // exit index of 4, which becomes 6. A line with six fields
                                    // already has exit at index 6. With more than six fields, item
                                    // 7 lands on case 6 and ends editing, and later items match no
                                    // case.
                                    if (choice == chengeMenu.Length - 1)
                                    {
                                        choice = 6;
                                    }
                                    switch (choice)
                                    {
                                        case 0:
                                            {
                                                // Each field gets its own box width, passed to
                                                // ElementRadactor. The returned text replaces only
                                                // this field in menuBook.
                                                menuBook[0] = ElementRadactor(30, menuBook[0]);
                                                // PartsOfBookInfo turns the cursor on, so it is
                                                // hidden again before the edit menu is redrawn.
                                                Console.CursorVisible = false;
                                                break;
                                            }
                                        case 1:
                                            {
                                                menuBook[1] = ElementRadactor(40, menuBook[1]);
                                                Console.CursorVisible = false;
                                                break;
                                            }
                                        case 2:
                                            {
                                                menuBook[2] = ElementRadactor(20, menuBook[2]);
                                                Console.CursorVisible = false;
                                                break;
                                            }
                                        case 3:
                                            {
                                                menuBook[3] = ElementRadactor(18, menuBook[3]);
                                                Console.CursorVisible = false;
                                                break;
                                            }
                                        case 4:
                                            {
                                                menuBook[4] = ElementRadactor(20, menuBook[4]);
                                                Console.CursorVisible = false;
                                                break;
                                            }
                                        case 5:
                                            {
                                                menuBook[5] = ElementRadactor(18, menuBook[5]);
                                                Console.CursorVisible = false;
                                                break;
                                            }
                                        case 6:
                                            {
                                                radactor = false;
                                                break;
                                            }
                                    }
                                    // The line is rebuilt and the file rewritten after every
                                    // pass, including the exit pass, so AllBooks and the file
                                    // always hold the latest edits.
                                    AllBooks[activeBook] = String.Join(",", menuBook); //Разделяет элементы массива запятой для строки: "элемент {1},...,элемент {i}".
                                    // WriteAllLines overwrites the catalogue file with the whole
                                    // AllBooks array. AllBooks itself was already updated on the
                                    // line above, so no re-read is needed.
                                    File.WriteAllLines(linkForAllbooks, AllBooks);
                                }
                                // Leaving the editing loop through case 6 also leaves the one-pass
                                // outer loop and returns to the director menu.
                                break;
                            }
                            break;
                        }
                    //просмотр пользователей библиотеки
                    case 4:
                        {
                            Console.Clear();
                            FillFrame(2, 2, 60, 28);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("-ПОЛЬЗОВАТЕЛИ-");
                            FillFrame(3, 4, 58, 24);
                            // View-only: the selected index is discarded, as in case 0.
                            SelectFor(4, 5, Users);
                            break;
                        }
                    //Выход из аккаунта
                    case 5:
                        {
                            // Clearing active ends the menu loop after this pass, and control
                            // returns to Main's login loop.
                            active = false;
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// Меню библиотекаря, список возможных задач.
        /// </summary>
        static void Librarian()
        {
            // The menu entries are indexed 0 to 5 and match the case labels below. Unlike in
            // Director, this array is built once, outside the loop.
            string[] LibrarianMenu = { "Список читателей", "Книги на руках", "Книги в библиотеке", "Выдача книг", "Приём книг", "Выйти"};
            bool active = true;

            while (active)
            {
                Console.CursorVisible = false;
                Console.Clear();
                FillFrame(2, 2, 26, 10);
                
                // The frame is redrawn on every pass because each action clears the screen.
                int active_element = SelectFor(3, 3, LibrarianMenu);
                switch (active_element)
                {
                    //просмотр пользователей библиотеки
                    case 0:
                        {
                            Console.Clear();
                            FillFrame(2, 2, 60, 28);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("-ПОЛЬЗОВАТЕЛИ-");
                            FillFrame(3, 4, 58, 24);
                            // View-only list of readers; the returned index is discarded.
                            SelectFor(4, 5, Users);
                            break;
                        }
                    //просмотр книг на руках у пользователей
                    case 1:
                        {
                            Console.Clear();
                            FillFrame(2, 2, 110, 35);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("--КНИГИ НА РУКАХ--");
                            FillFrame(3, 4, 105, 30);
                            // View-only list of lines from the books-out file.
                            SelectFor(4, 5, UsersBooksOut);
                            break;
                        }
                    //просмотр книг, которые находятся в библиотеке
                    case 2:
                        {
                            Console.Clear();
                            FillFrame(2, 2, 110, 35);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("--КНИГИ НА ХРАНЕНИИ--");
                            FillFrame(3, 4, 105, 30);
                            // View-only list of lines from the storage file.
                            SelectFor(4, 5, BooksInLibrary);
                            break;
                        }
                    //Выдать книгу из библиотеки
                    case 3:
                        {
                            //выбор пользователя
                            Console.Clear();
                            FillFrame(2, 2, 60, 28);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("-ПОЛЬЗОВАТЕЛИ-");
                            FillFrame(3, 4, 58, 24);
                            // The reader is picked by name because the name is needed to build the
                            // path of that reader's own file.
                            string Userformat = SelectForLib(4, 5, Users);

                            //выбор книги
                            Console.Clear();
                            FillFrame(2, 2, 110, 35);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("--КНИГИ НА ХРАНЕНИИ--");
                            FillFrame(3, 4, 105, 30);
                            // choice indexes BooksInLibrary as it stands now. It stays valid below
                            // because the storage file is rewritten only after the reload.
                            int choice = SelectFor(4, 5, BooksInLibrary);
                            // An empty storage list leaves before any file is touched, even though
                            // a reader was already chosen.
                            if (BooksInLibrary.Length == 0) break;

                            //Запись данных о выдаче книги пользователю
                            string link = @"..\..\..\Файлы для библиотеки\книги\пользователи\.txt";
                            // The template's prefix up to index 49 is the users-folder path, so
                            // the name goes just before the .txt extension. For example, the name
                            // abc gives the path ending in \пользователи\abc.txt.
                            link = link.Insert(49, Userformat); //ссылка на файл выбранного пользователя
                            // FileMode.Open throws FileNotFoundException if the chosen reader has
                            // no file, and nothing has been written yet at that point.
                            FileStream file = new FileStream(link, FileMode.Open);
                            StreamReader sreader = new StreamReader(file);
                            int UserLink1 = 0;

                            //кол-во строк в файле
                            while (!sreader.EndOfStream)
                            {
                                // The reader's file is read with the same count-then-read pattern
                                // used by the FillArrayOf methods.
                                sreader.ReadLine();
                                UserLink1++;
                            }
                            sreader.Close();
                            file.Close();

                            //запись данных с файла в массив строк
                            file = new FileStream(link, FileMode.Open);
                            sreader = new StreamReader(file);
                            string[] UserLibrary = new string[UserLink1]; //библиотека пользователя
                            for (int i = 0; i < UserLibrary.Length; i++)
                            {
                                UserLibrary[i] = sreader.ReadLine();
                            }
                            sreader.Close();
                            file.Close();

                            //добавление книги в библиотеку пользователя
                            string[] NewUserLibrary = new string[UserLibrary.Length + 1];
                            // Existing lines are kept, and the issued book is appended as the last
                            // line of the reader's file.
                            for (int i = 0; i < NewUserLibrary.Length - 1; i++)
                            {
                                NewUserLibrary[i] = UserLibrary[i];
                            }
                            NewUserLibrary[NewUserLibrary.Length - 1] = BooksInLibrary[choice];
                            //перезапись данных в файле
                            FileStream Userfile = new FileStream(link, FileMode.Create);
                            // FileMode.Create truncates the reader's file before the extended list
                            // is written.
                            StreamWriter swriter = new StreamWriter(Userfile);
                            for (int i = 0; i < NewUserLibrary.Length; i++)
                            {
                                swriter.WriteLine(NewUserLibrary[i]);
                            }
                            swriter.Close();
                            Userfile.Close();

                            //добавление книги в список книг на руках
                            string[] NewUsersBooksOut = new string[UsersBooksOut.Length + 1];
                            for (int i = 0; i < NewUsersBooksOut.Length - 1; i++)
                            {
                                NewUsersBooksOut[i] = UsersBooksOut[i];
                            }
                            // The same book text is appended to the books-out list, so the same
                            // line now appears in both the reader's file and the books-out file.
                            NewUsersBooksOut[NewUsersBooksOut.Length - 1] = BooksInLibrary[choice];
                            //перезапись данных в файле
                            FileStream UserOfile = new FileStream(linkForBooksOut, FileMode.Create);
                            StreamWriter Oswriter = new StreamWriter(UserOfile);
                            for (int i = 0; i < NewUsersBooksOut.Length; i++)
                            {
                                Oswriter.WriteLine(NewUsersBooksOut[i]);
                            }
                            Oswriter.Close();
                            UserOfile.Close();

                            // This reload leaves BooksInLibrary unchanged, because its file has
                            // not been written yet. choice therefore still points at the issued
                            // book.
                            FillAll();

                            //перезапись данных в книгах, которые находятся в библиотеке
                            string[] NewBooksInLibrary = new string[BooksInLibrary.Length - 1];
                            // Removes the issued book from storage by copying around index choice.
                            // For example, with five stored books and choice 2, elements 0, 1, 3
                            // and 4 are kept.
                            for (int i = 0; i < choice; i++)
                            {
                                NewBooksInLibrary[i] = BooksInLibrary[i];
                            }
                            for (int i = choice; i < NewBooksInLibrary.Length; i++)
                            {
                                NewBooksInLibrary[i] = BooksInLibrary[i + 1];
                            }
                            FileStream BooksInLib = new FileStream(linkForBooksInLibr, FileMode.Create);
                            // FileMode.Create truncates the storage file, and the list without the
                            // issued book is written back.
                            StreamWriter Bswriter = new StreamWriter(BooksInLib);
                            for (int i = 0; i < NewBooksInLibrary.Length; i++)
                            {
                                Bswriter.WriteLine(NewBooksInLibrary[i]);
                            }
                            Bswriter.Close();
                            BooksInLib.Close();

                            // This second reload brings BooksInLibrary in line with the rewritten
                            // storage file.
                            FillAll();
                            break;
                        }
                    //принятие книги от пользователя
                    case 4:
                        {
                            //выбор пользователя
                            Console.Clear();
                            FillFrame(2, 2, 60, 28);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("-ПОЛЬЗОВАТЕЛИ-");
                            FillFrame(3, 4, 58, 24);
                            // The reader is picked by name because the name builds that reader's
                            // file path. The list is drawn one column and one row further in than
                            // in the issue flow.
                            string User = SelectForLib(5, 6, Users);

                            //выбор книги
                            Console.Clear();
                            FillFrame(2, 2, 110, 35);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("--КНИГИ НА РУКАХ--");
                            FillFrame(3, 4, 105, 30);
                            // choice indexes UsersBooksOut, the global books-out list, not the
                            // chosen reader's own file.
                            int choice = SelectFor(5, 6, UsersBooksOut);
                            // An empty books-out list leaves before anything is written.
                            if (UsersBooksOut.Length == 0) break;

                            //добавление книги в библиотеку
                            string[] NewBooksInLibrary = new string[BooksInLibrary.Length + 1];
                            // The returned book is appended at the end of storage, keeping the
                            // existing order.
                            for (int i = 0; i < NewBooksInLibrary.Length - 1; i++)
                            {
                                NewBooksInLibrary[i] = BooksInLibrary[i];
                            }
                            // The appended line is copied as-is from the books-out entry.
                            NewBooksInLibrary[NewBooksInLibrary.Length - 1] = UsersBooksOut[choice];
                            //перезапись данных в файле
                            FileStream Storage = new FileStream(linkForBooksInLibr, FileMode.Create);
                            StreamWriter Sswriter = new StreamWriter(Storage);
                            for (int i = 0; i < NewBooksInLibrary.Length; i++)
                            {
                                Sswriter.WriteLine(NewBooksInLibrary[i]);
                            }
                            Sswriter.Close();
                            Storage.Close();

                            // The books-out file has not been rewritten yet, so UsersBooksOut
                            // reloads unchanged and choice still refers to the same line.
                            FillAll();

                            //перезапись списка книг на руках
                            string[] NewUsersBooksOut = new string[UsersBooksOut.Length - 1];
                            // Copies every books-out entry except index choice. For example, with
                            // three entries and choice 0, entries 1 and 2 are kept.
                            for (int i = 0; i < choice; i++)
                            {
                                NewUsersBooksOut[i] = UsersBooksOut[i];
                            }
                            for (int i = choice; i < NewUsersBooksOut.Length; i++)
                            {
                                NewUsersBooksOut[i] = UsersBooksOut[i + 1];
                            }
                            FileStream BooksInUser = new FileStream(linkForBooksOut, FileMode.Create);
                            // FileMode.Create truncates the books-out file before the shortened
                            // list is written.
                            StreamWriter Bswriter = new StreamWriter(BooksInUser);
                            for (int i = 0; i < NewUsersBooksOut.Length; i++)
                            {
                                Bswriter.WriteLine(NewUsersBooksOut[i]);
                            }
                            Bswriter.Close();
                            BooksInUser.Close();

                            // This reload makes UsersBooksOut match the rewritten books-out file
                            // before the reader's file is handled.
                            FillAll();

                            //удаление книги из библиотеки пользователя
                            string link = @"..\..\..\Файлы для библиотеки\книги\пользователи\.txt";
                            // The path is built the same way as in the issue flow, with the name
                            // inserted before the .txt extension.
                            link = link.Insert(49, User); //ссылка на файл выбранного пользователя
                            // FileMode.Open throws if the reader has no file. By this point
                            // storage and the books-out list have already been rewritten.
                            FileStream file = new FileStream(link, FileMode.Open);
                            StreamReader sreader = new StreamReader(file);
                            int UserLink = 0;

                            //кол-во строк в файле
                            while (!sreader.EndOfStream)
                            {
                                sreader.ReadLine();
                                UserLink++;
                            }
                            sreader.Close();
                            file.Close();

                            //запись данных с файла в массив строк
                            file = new FileStream(link, FileMode.Open);
                            // The reader's file is read into UserLibrary with the usual
                            // count-then-read pattern.
                            sreader = new StreamReader(file);
                            string[] UserLibrary = new string[UserLink]; //библиотека пользователя
                            for (int i = 0; i < UserLibrary.Length; i++)
                            {
                                UserLibrary[i] = sreader.ReadLine();
                            }
                            sreader.Close();
                            file.Close();

                            Console.Clear();
                            FillFrame(2, 2, 100, 33);
                            Console.SetCursorPosition(3, 3);
                            Console.WriteLine("--Выберете книгу для удаления--");
                            FillFrame(3, 4, 88, 28);
                            // The line to drop from the reader's file is picked here on its own.
                            // It is not matched against the book chosen above, so the librarian
                            // must pick the same book again.
                            active_element = SelectFor(4, 5, UserLibrary);
                            // An empty reader file ends the flow here, after storage and the
                            // books-out list have already been updated.
                            if (UserLibrary.Length == 0) break;

                            //перезаписывает в новый массив без выбранного элемента
                            string[] NewWrite = new string[UserLibrary.Length - 1];
                            for (int i = 0; i < active_element; i++)
                            {
                                NewWrite[i] = UserLibrary[i];
                            }
                            for (int i = active_element; i < NewWrite.Length; i++)
                            {
                                NewWrite[i] = UserLibrary[i + 1];
                            }

                            //перезаписывает файл
                            FileStream Userfile = new FileStream(link, FileMode.Create);
                            // FileMode.Create truncates the reader's file before the remaining
                            // lines are written.
                            StreamWriter swriter = new StreamWriter(Userfile);
                            for (int i = 0; i < NewWrite.Length; i++)
                            {
                                swriter.WriteLine(NewWrite[i]);
                            }
                            swriter.Close();
                            Userfile.Close();

                            break;
                        }
                    //Выход из аккаунта
                    case 5:
                        {
                            active = false;
                            break;
                        }
                }
            }
        }
      
        /// <summary>
        /// Меню пользователя, список возможных задач.
        /// </summary>
        static void User()
        {
            // This runs as a two-item loop: viewing your own books, or leaving back to the login
            // screen.
            bool active = true;
            while (active)
            {
                Console.Clear();
                Console.CursorVisible = false;

                // This frame is 20 wide and 5 high, enough to enclose both menu items at rows 3
                // and 4.
                FillFrame(2, 2, 20, 5);
                string[] UserMenu = { "Мои книги", "Выйти"};
                int active_element = SelectFor(3, 3, UserMenu); 
                switch (active_element)
                {
                    //просмотр книг пользователя
                    case 0:
                        {
                            // Both branches end with break, so this loop makes one pass and
                            // returns to the reader menu.
                            while (true)
                            {
                                Console.Clear();
                                // The reader identifies themselves by typing the name exactly as
                                // it appears in their file name.
                                string Userformat = UserName();
                                string link = @"..\..\..\Файлы для библиотеки\книги\пользователи\.txt";
                                // The path is built as in the librarian flows, with the typed name
                                // inserted before the .txt extension.
                                link = link.Insert(49, Userformat); //ссылка на файл выбранного пользователя
                                FileInfo userBase = new FileInfo(link);
                                // Both checks must pass. IsInUsersFolder rejects names such as
                                // ..\x whose resolved path leaves the users folder, and Exists
                                // rejects names without a file.
                                if (!IsInUsersFolder(link) || userBase.Exists == false)
                                {
                                    Console.SetCursorPosition(4, 10);
                                    Console.WriteLine("Ошибка. Такого пользователя не существует...");
                                    Console.SetCursorPosition(4, 11);
                                    Console.WriteLine("Нажмите любую клавишу...");
                                    Console.ReadKey();
                                    break;
                                }
                                else
                                {
                                    Console.Clear();
                                    // The file is known to exist at this point, so OpenOrCreate
                                    // opens it.
                                    FileStream file = new FileStream(link, FileMode.OpenOrCreate);
                                    StreamReader sreader = new StreamReader(file);
                                    FillFrame(2, 2, 100, 33);
                                    Console.SetCursorPosition(3, 3);
                                    Console.WriteLine("--Ваши книги--");
                                    FillFrame(3, 4, 88, 28);
                                    int i = 0;
                                    Console.CursorVisible = false;
                                    // Each line of the reader's file is printed on its own row,
                                    // starting at row 5 inside the frame.
                                    while (!sreader.EndOfStream)
                                    {
                                        Console.SetCursorPosition(4, 5 + i);
                                        string str = sreader.ReadLine();
                                        Console.WriteLine(str);
                                        i++;
                                    }
                                    sreader.Close();
                                    file.Close();
                                    // Console.Read waits until the input line is ended with Enter,
                                    // which holds the list on screen before returning to the menu.
                                    Console.Read();
                                    break;
                                }
                            }        
                            break;
                        }
                    //выход из аккаунта
                    case 1:
                        {
                            active = false;
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// Проверяет, что файл находится в папке пользователей
        /// </summary>
        /// <param name="link">Ссылка на файл пользователя</param>
        /// <returns>true, если файл лежит внутри папки пользователей</returns>
        private static bool IsInUsersFolder(string link)
        {
            // GetFullPath resolves both paths against the current directory. The base keeps its
            // trailing separator, so a sibling folder whose name only starts with the same letters
            // does not match.
            string baseDir = Path.GetFullPath(@"..\..\..\Файлы для библиотеки\книги\пользователи\");
            string fullPath = Path.GetFullPath(link);
            // The comparison is ordinal and ignores case. For example, a typed name of ..\..\a
            // resolves two folders higher, no longer starts with the base, and returns false.
            return fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Метод запрашивающий логин пользователя
        /// </summary>
        /// <returns> Логин пользователя </returns>
        static string Login()
        {
            // The caller clears the screen before calling. This draws the login prompt and then
            // reads keys the same way as UserName.
            Console.SetCursorPosition(2, 0);
            Console.WriteLine("------БИБЛИОТЕКА------");
            FillFrame(2, 2, 17, 8);
            FillFrame(3, 4, 15, 3);

            Console.SetCursorPosition(3, 3);
            Console.WriteLine("-Введите логин-");
            // The cursor is put on the middle row of the inner frame, so left and top below become
            // 4 and 5.
            Console.SetCursorPosition(4, 5);

            string result = ""; //строка, которая будет возвращена
            int left = Console.CursorLeft; //сча курсор слева
            int top = Console.CursorTop;   //сча курсор сверху
            int shag = left; //точка слева от строки
            while (true)
            {
                ConsoleKeyInfo key = Console.ReadKey(); //считывает нажатую клавишу  
                char symbol = key.KeyChar; //возвращает символ в типе char, нажатой клавиши 
                //проверка бл быть не упроавляющим символом
                if (Char.IsControl(symbol))
                {
                    switch (key.Key)
                    {
                        //если нажат ввод, то вернуть строку
                        case ConsoleKey.Enter:
                            {
                                // The login is returned exactly as typed. Main compares it with
                                // ==, so case and spacing must match.
                                return result; 
                            }
                        //если нажат Backspace, то сдвинуть точку назад. 
                        case ConsoleKey.Backspace:
                            {
                                if (shag > left)
                                {
                                    shag -= 1;
                                    result = result.Remove(result.Length - 1, 1);
                                }
                                Console.SetCursorPosition(left, top);
                                Console.Write(result + " ");
                                Console.SetCursorPosition(shag, top);
                                break;
                            }

                    }
                }
                else
                {
                    result += symbol.ToString(); //конвертит любое значение в строку...
                    shag += 1;
                    Console.SetCursorPosition(left, top);
                    Console.Write(result);
                }
            }
        }

        static void Main(string[] args)
        {
            // The data is loaded once at startup. After that, each role's flows reload the arrays
            // themselves.
            FillAll();

            // The program never leaves this loop. Each time a role menu returns, the screen is
            // cleared and a new login is asked for.
            while (true)
            {
                Console.Clear();
                Console.CursorVisible = true;

                string input;
                while (true)
                {
                    // Only three exact strings are accepted as logins. Anything else shows an
                    // error, waits for a key, clears the screen and prompts again.
                    input = Login();

                    //проверка на правильный логин
                    if (input == "Директор" || input == "Библиотекарь" || input == "Пользователь")
                    {
                        break;
                    }
                    else
                    {
                        Console.SetCursorPosition(2, 10);
                        Console.WriteLine("Ошибка. Логина не существует. ");
                        Console.SetCursorPosition(2, 11);
                        Console.Write("Нажмите любую клавишу...");
                        Console.ReadKey();
                        Console.Clear();
                        continue;
                    }
                }

                //вызов соответсвующего меню по логину
                switch (input)
                {
                    // Each role method runs its own menu loop and returns only when its exit item
                    // is chosen.
                    case "Директор":
                        {
                            Director();
                            break;
                        }
                    case "Библиотекарь":
                        {
                            Librarian();
                            break;
                        }
                    case "Пользователь":
                        {
                            User();
                            break;
                        }
                }
            }
        }

    }
}
