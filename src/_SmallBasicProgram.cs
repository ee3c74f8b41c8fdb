/*
 * Runs a console hotel register with a fixed number of rooms, from 1 to 18, chosen at start. It
 * repeatedly shows the rooms and asks for an action until the user picks 3. Each room's guest is
 * kept in four arrays indexed by room number. The name array holds the text "empty" for a free
 * room. All methods share static fields, including the prompt inputs vraag, min and max, the
 * result invoer, and the counter i. Before each action prompt, checkvolenleeg recomputes the full
 * and empty flags that aanmelden, afmelden and toonkamers read.
 */
using Microsoft.SmallBasic;
using Microsoft.SmallBasic.Library;
using System;

internal sealed class _SmallBasicProgram
{
    
    /// <summary>
    /// Question text for vraagnummer; callers set it together with min and max before each call.
    /// </summary>
    private static Primitive vraag;
    
    /// <summary>
    /// Lower bound for vraagnummer; the call itself may rewrite 0 to -1, so callers set it again
    /// before every call.
    /// </summary>
    private static Primitive min;
    
    private static Primitive max;
    
    private static Primitive maxkamer;
    
    /// <summary>
    /// Validated whole number returned by vraagnummer; callers copy it out at once, because the
    /// next call overwrites it.
    /// </summary>
    private static Primitive invoer;
    
    /// <summary>
    /// Loop counter shared by _Main, checkvolenleeg and toonkamers; each loop resets it to 1 before
    /// starting.
    /// </summary>
    private static Primitive i;
    
    /// <summary>
    /// Guest names per room, indexed 1..maxkamer; the text "empty" marks a free room, so a room
    /// whose name equals that text counts as free everywhere.
    /// </summary>
    private static Primitive naam;
    
    private static Primitive geslacht;
    
    private static Primitive leeftijd;
    
    private static Primitive vega;
    
    private static Primitive vol;
    
    private static Primitive leeg;
    
    /// <summary>
    /// Latch set to 1 the first time every room is taken; nothing resets it.
    /// </summary>
    private static Primitive volgeweest;
    
    /// <summary>
    /// Latch set to 1 once the hotel has been full and is then empty again; while it is 1,
    /// toonkamers no longer prints ages.
    /// </summary>
    private static Primitive weerleeggemaakt;
    
    private static Primitive actie;
    
    private static Primitive fnaam;
    
    private static Primitive fgeslacht;
    
    private static Primitive fleeftijd;
    
    private static Primitive fvega;
    
    private static Primitive kamer;
    
    private static Primitive tekst;
    
    private static Primitive vraaglang;
    
    /// <summary>
    /// Entry point: reads the room count, fills every room with placeholder data, then runs the
    /// action loop until action 3 is chosen.
    /// </summary>
    internal static void _Main()
    {
        Microsoft.SmallBasic.Library.Internal.SmallBasicApplication.BeginProgram();
        _SmallBasicProgram.vraag = "How many rooms shall the hotel have?";
        _SmallBasicProgram.min = 1;
        _SmallBasicProgram.max = 18;
        _SmallBasicProgram.vraagnummer();
        // The room count becomes the upper bound of every room loop and of the room-number
        // prompts.
        _SmallBasicProgram.maxkamer = _SmallBasicProgram.invoer;
        // Every room starts as free with default gender M, age 10 and not vegetarian; only the
        // name marks it as free.
        _SmallBasicProgram.i = 1;
        while ((_SmallBasicProgram.i <= _SmallBasicProgram.maxkamer)) {
            _SmallBasicProgram.naam = Primitive.SetArrayValue("empty", _SmallBasicProgram.naam, _SmallBasicProgram.i);
            _SmallBasicProgram.geslacht = Primitive.SetArrayValue("M", _SmallBasicProgram.geslacht, _SmallBasicProgram.i);
            _SmallBasicProgram.leeftijd = Primitive.SetArrayValue(10, _SmallBasicProgram.leeftijd, _SmallBasicProgram.i);
            _SmallBasicProgram.vega = Primitive.SetArrayValue("N", _SmallBasicProgram.vega, _SmallBasicProgram.i);
            _SmallBasicProgram.i += 1;
        }
        _SmallBasicProgram.vol = 0;
        _SmallBasicProgram.leeg = 1;
        _SmallBasicProgram.volgeweest = 0;
        _SmallBasicProgram.weerleeggemaakt = 0;
        _SmallBasicProgram.actie = 0;
        // actie starts at 0, so the loop body always runs at least once.
        while ((_SmallBasicProgram.actie != 3)) {
            // Flags are refreshed before the menu, so aanmelden and afmelden see the state left by
            // the previous action.
            _SmallBasicProgram.checkvolenleeg();
            _SmallBasicProgram.vraagactie();
            if ((_SmallBasicProgram.actie == 1)) {
                _SmallBasicProgram.aanmelden();
            }
            else {
                if ((_SmallBasicProgram.actie == 2)) {
                    _SmallBasicProgram.afmelden();
                }
            }
        }
        Microsoft.SmallBasic.Library.Program.End();
        Microsoft.SmallBasic.Library.TextWindow.PauseIfVisible();
        Microsoft.SmallBasic.Library.Internal.SmallBasicApplication.EndProgram();
    }
    
    /// <summary>
    /// Prints the current rooms and the action menu, then stores the validated choice 1-3 in actie.
    /// </summary>
    internal static void vraagactie()
    {
        _SmallBasicProgram.toonkamers();
        Microsoft.SmallBasic.Library.TextWindow.WriteLine("");
        Microsoft.SmallBasic.Library.TextWindow.WriteLine("Actions:");
        Microsoft.SmallBasic.Library.TextWindow.WriteLine("   1. Register a guest");
        Microsoft.SmallBasic.Library.TextWindow.WriteLine("   2. Deregister a guest");
        Microsoft.SmallBasic.Library.TextWindow.WriteLine("   3. Stop");
        _SmallBasicProgram.vraag = "What action do you wish to perform?";
        _SmallBasicProgram.min = 1;
        _SmallBasicProgram.max = 3;
        _SmallBasicProgram.vraagnummer();
        _SmallBasicProgram.actie = _SmallBasicProgram.invoer;
    }
    
    /// <summary>
    /// Sets vol to 1 when no room holds "empty" and leeg to 1 when every room does, then updates
    /// the two latches from these results. With one room, registering a guest makes vol 1 and
    /// volgeweest 1; deregistering them makes leeg 1 and so weerleeggemaakt 1.
    /// </summary>
    internal static void checkvolenleeg()
    {
        // Assume full, then clear the flag on the first free room found.
        _SmallBasicProgram.vol = 1;
        _SmallBasicProgram.i = 1;
        while ((_SmallBasicProgram.i <= _SmallBasicProgram.maxkamer)) {
            if ((Primitive.GetArrayValue(_SmallBasicProgram.naam, _SmallBasicProgram.i) == (Primitive)"empty")) {
                _SmallBasicProgram.vol = 0;
            }
            _SmallBasicProgram.i += 1;
        }
        if ((_SmallBasicProgram.vol == 1)) {
            _SmallBasicProgram.volgeweest = 1;
        }
        // Assume empty, then clear the flag on the first occupied room found.
        _SmallBasicProgram.leeg = 1;
        _SmallBasicProgram.i = 1;
        while ((_SmallBasicProgram.i <= _SmallBasicProgram.maxkamer)) {
            if ((Primitive.GetArrayValue(_SmallBasicProgram.naam, _SmallBasicProgram.i) != (Primitive)"empty")) {
                _SmallBasicProgram.leeg = 0;
            }
            _SmallBasicProgram.i += 1;
        }
        if ((Primitive.ConvertToBoolean(_SmallBasicProgram.volgeweest == 1) 
                    && Primitive.ConvertToBoolean(_SmallBasicProgram.leeg == 1))) {
            _SmallBasicProgram.weerleeggemaakt = 1;
        }
    }
    
    /// <summary>
    /// Registers a guest unless vol is 1. Name, gender, age, vegetarian answer and a free room
    /// number are read in that order. All four arrays are written only at the end, so a guest is
    /// stored only after every answer has passed validation.
    /// </summary>
    internal static void aanmelden()
    {
        if ((_SmallBasicProgram.vol == 1)) {
            Microsoft.SmallBasic.Library.TextWindow.WriteLine("");
            Microsoft.SmallBasic.Library.TextWindow.WriteLine("Can\'t register any more guests, the hotel is already full.");
        }
        else {
            Microsoft.SmallBasic.Library.TextWindow.WriteLine("");
            Microsoft.SmallBasic.Library.TextWindow.WriteLine("What name does the guest have?");
            _SmallBasicProgram.fnaam = Microsoft.SmallBasic.Library.TextWindow.Read();
            Microsoft.SmallBasic.Library.TextWindow.WriteLine((((("What gender does " 
                            + (_SmallBasicProgram.fnaam + " have?"))) + " (") 
                        + ("M" + "/F)")));
            _SmallBasicProgram.fgeslacht = Microsoft.SmallBasic.Library.TextWindow.Read();
            // Lowercase m or f is turned into uppercase here, so the loop below accepts M, F, m
            // and f on the first read.
            if ((_SmallBasicProgram.fgeslacht == (Primitive)"m")) {
                _SmallBasicProgram.fgeslacht = "M";
            }
            else {
                if ((_SmallBasicProgram.fgeslacht == (Primitive)"f")) {
                    _SmallBasicProgram.fgeslacht = "F";
                }
            }
            // Repeats until the value is exactly M or F, echoing each rejected input.
            while ((Primitive.ConvertToBoolean(_SmallBasicProgram.fgeslacht != (Primitive)"M") 
                        && Primitive.ConvertToBoolean(_SmallBasicProgram.fgeslacht != (Primitive)"F"))) {
                Microsoft.SmallBasic.Library.TextWindow.WriteLine((("Invalid input: " + _SmallBasicProgram.fgeslacht)));
                Microsoft.SmallBasic.Library.TextWindow.WriteLine((((("What gender does " 
                                + (_SmallBasicProgram.fnaam + " have?"))) + " (") 
                            + ("M" + "/F)")));
                _SmallBasicProgram.fgeslacht = Microsoft.SmallBasic.Library.TextWindow.Read();
                if ((_SmallBasicProgram.fgeslacht == (Primitive)"m")) {
                    _SmallBasicProgram.fgeslacht = "M";
                }
                else {
                    if ((_SmallBasicProgram.fgeslacht == (Primitive)"f")) {
                        _SmallBasicProgram.fgeslacht = "F";
                    }
                }
            }
            _SmallBasicProgram.vraag = (("What age does " 
                        + (_SmallBasicProgram.fnaam + " have?")));
            // vraagnummer turns a lower bound of 0 into -1 for its check, while the prompt still
            // shows the range as 0-150.
            _SmallBasicProgram.min = 0;
            _SmallBasicProgram.max = 150;
            _SmallBasicProgram.vraagnummer();
            _SmallBasicProgram.fleeftijd = _SmallBasicProgram.invoer;
            Microsoft.SmallBasic.Library.TextWindow.WriteLine((((("Is " 
                            + (_SmallBasicProgram.fnaam + " a vegetarian?"))) + " (") 
                        + ("Y" + "/N)")));
            _SmallBasicProgram.fvega = Microsoft.SmallBasic.Library.TextWindow.Read();
            // On the first read only lowercase y or n are uppercased; uppercase Y and N already
            // pass the loop test.
            if ((_SmallBasicProgram.fvega == (Primitive)"y")) {
                _SmallBasicProgram.fvega = "Y";
            }
            else {
                if ((_SmallBasicProgram.fvega == (Primitive)"n")) {
                    _SmallBasicProgram.fvega = "N";
                }
            }
            while ((Primitive.ConvertToBoolean(_SmallBasicProgram.fvega != (Primitive)"Y") 
                        && Primitive.ConvertToBoolean(_SmallBasicProgram.fvega != (Primitive)"N"))) {
                Microsoft.SmallBasic.Library.TextWindow.WriteLine((("Invalid input: " + _SmallBasicProgram.fvega)));
                Microsoft.SmallBasic.Library.TextWindow.WriteLine((((("Is " 
                                + (_SmallBasicProgram.fnaam + " a vegetarian?"))) + " (") 
                            + ("Y" + "/N)")));
                _SmallBasicProgram.fvega = Microsoft.SmallBasic.Library.TextWindow.Read();
                // Inside the retry loop both cases are mapped to uppercase; any other input keeps
                // the loop going.
                if ((Primitive.ConvertToBoolean(_SmallBasicProgram.fvega == (Primitive)"N") 
                            || Primitive.ConvertToBoolean(_SmallBasicProgram.fvega == (Primitive)"n"))) {
                    _SmallBasicProgram.fvega = "N";
                }
                else {
                    if ((Primitive.ConvertToBoolean(_SmallBasicProgram.fvega == (Primitive)"Y") 
                                || Primitive.ConvertToBoolean(_SmallBasicProgram.fvega == (Primitive)"y"))) {
                        _SmallBasicProgram.fvega = "Y";
                    }
                }
            }
            _SmallBasicProgram.vraag = (("On what room will " 
                        + (_SmallBasicProgram.fnaam + " be staying?")));
            _SmallBasicProgram.min = 1;
            _SmallBasicProgram.max = _SmallBasicProgram.maxkamer;
            _SmallBasicProgram.vraagnummer();
            _SmallBasicProgram.kamer = _SmallBasicProgram.invoer;
            // vraag, min and max still hold the room question and range, so the vraagnummer call
            // inside this loop asks the same question again. toonkamers only changes i and tekst.
            while ((Primitive.GetArrayValue(_SmallBasicProgram.naam, _SmallBasicProgram.kamer) != (Primitive)"empty")) {
                _SmallBasicProgram.toonkamers();
                Microsoft.SmallBasic.Library.TextWindow.WriteLine((("Room number " 
                                + (_SmallBasicProgram.kamer + " is already occupied, please select a different room."))));
                _SmallBasicProgram.vraagnummer();
                _SmallBasicProgram.kamer = _SmallBasicProgram.invoer;
            }
            // The room number is final here, and that room still holds "empty".
            _SmallBasicProgram.naam = Primitive.SetArrayValue(_SmallBasicProgram.fnaam, _SmallBasicProgram.naam, _SmallBasicProgram.kamer);
            _SmallBasicProgram.geslacht = Primitive.SetArrayValue(_SmallBasicProgram.fgeslacht, _SmallBasicProgram.geslacht, _SmallBasicProgram.kamer);
            _SmallBasicProgram.leeftijd = Primitive.SetArrayValue(_SmallBasicProgram.fleeftijd, _SmallBasicProgram.leeftijd, _SmallBasicProgram.kamer);
            _SmallBasicProgram.vega = Primitive.SetArrayValue(_SmallBasicProgram.fvega, _SmallBasicProgram.vega, _SmallBasicProgram.kamer);
        }
    }
    
    /// <summary>
    /// Frees a room chosen by number unless leeg is 1, asking again while the chosen room is
    /// already free.
    /// </summary>
    internal static void afmelden()
    {
        if ((_SmallBasicProgram.leeg == 1)) {
            Microsoft.SmallBasic.Library.TextWindow.WriteLine("");
            Microsoft.SmallBasic.Library.TextWindow.WriteLine("The hotel is already empty, can\'t deregister anyone.");
        }
        else {
            _SmallBasicProgram.vraag = "What is the room number of the guest to deregister?";
            _SmallBasicProgram.min = 1;
            _SmallBasicProgram.max = _SmallBasicProgram.maxkamer;
            _SmallBasicProgram.vraagnummer();
            _SmallBasicProgram.kamer = _SmallBasicProgram.invoer;
            // Repeats as long as the chosen room is free; the prompt fields still hold this
            // question and the range 1..maxkamer.
            while ((Primitive.GetArrayValue(_SmallBasicProgram.naam, _SmallBasicProgram.kamer) == (Primitive)"empty")) {
                _SmallBasicProgram.toonkamers();
                Microsoft.SmallBasic.Library.TextWindow.WriteLine("");
                Microsoft.SmallBasic.Library.TextWindow.WriteLine((("Room number " 
                                + (_SmallBasicProgram.kamer + " is already empty."))));
                _SmallBasicProgram.vraagnummer();
                _SmallBasicProgram.kamer = _SmallBasicProgram.invoer;
            }
            // Only the name is reset; the gender, age and vegetarian values stay in the arrays but
            // are not printed, because toonkamers skips every detail for a room named "empty".
            _SmallBasicProgram.naam = Primitive.SetArrayValue("empty", _SmallBasicProgram.naam, _SmallBasicProgram.kamer);
        }
    }
    
    /// <summary>
    /// Prints one line per room as "Room n: name". Details are added only for occupied rooms, and
    /// the order of the checks decides which labels appear.
    /// </summary>
    internal static void toonkamers()
    {
        Microsoft.SmallBasic.Library.TextWindow.WriteLine("");
        _SmallBasicProgram.i = 1;
        while ((_SmallBasicProgram.i <= _SmallBasicProgram.maxkamer)) {
            _SmallBasicProgram.tekst = (("Room " 
                        + (_SmallBasicProgram.i + ": ")) 
                        + Primitive.GetArrayValue(_SmallBasicProgram.naam, _SmallBasicProgram.i));
            if ((Primitive.GetArrayValue(_SmallBasicProgram.naam, _SmallBasicProgram.i) != (Primitive)"empty")) {
                // The gender is shown unless all four tests fail, that is, for a female aged 5 to
                // 17 who is vegetarian. For example, F, age 12, Y shows no gender, while F, age
                // 12, N shows "(F)".
                if ((((Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.geslacht, _SmallBasicProgram.i) == (Primitive)"M") 
                                || Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i) < 5)) 
                                || Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i) > 17)) 
                                || Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.vega, _SmallBasicProgram.i) == (Primitive)"N"))) {
                    _SmallBasicProgram.tekst = (_SmallBasicProgram.tekst + (" (" 
                                + (Primitive.GetArrayValue(_SmallBasicProgram.geslacht, _SmallBasicProgram.i) + ")")));
                }
                // Ages are printed until weerleeggemaakt becomes 1, and they stay hidden from then
                // on.
                if ((_SmallBasicProgram.weerleeggemaakt == 0)) {
                    _SmallBasicProgram.tekst = (_SmallBasicProgram.tekst + (" age: " 
                                + Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i)));
                }
                // Only one age label is chosen. A male over 65 gets 65+, anyone aged exactly 64
                // gets "almost 65+", ages 1-4 get toddler, and any other age under 18 gets child.
                // A female aged 70 gets no age label.
                if ((Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i) > 65) 
                            && Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.geslacht, _SmallBasicProgram.i) == (Primitive)"M"))) {
                    _SmallBasicProgram.tekst += " (65+)";
                }
                else {
                    if ((Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i) == 64)) {
                        _SmallBasicProgram.tekst += " (almost 65+)";
                    }
                    else {
                        // Age 0 fails the test here and falls through to the child check below.
                        if ((Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i) < 5) 
                                    && Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i) > 0))) {
                            _SmallBasicProgram.tekst += " (toddler)";
                        }
                        else {
                            if ((Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i) < 18)) {
                                _SmallBasicProgram.tekst += " (child)";
                            }
                        }
                    }
                }
                // The vegetarian label needs Y and an age above 6, so a vegetarian aged 6 gets no
                // label.
                if ((Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.vega, _SmallBasicProgram.i) == (Primitive)"Y") 
                            && Primitive.ConvertToBoolean(Primitive.GetArrayValue(_SmallBasicProgram.leeftijd, _SmallBasicProgram.i) > 6))) {
                    _SmallBasicProgram.tekst += " (vegetarian)";
                }
            }
            Microsoft.SmallBasic.Library.TextWindow.WriteLine(_SmallBasicProgram.tekst);
            _SmallBasicProgram.i += 1;
        }
    }
    
    /// <summary>
    /// Prints the prompt "vraag (min-max)" and reads numbers until one is a whole number within the
    /// bounds. The result is left in invoer. For example, with min 1 and max 18, the inputs 2.5 and
    /// 20 are both rejected, while 7 is accepted.
    /// </summary>
    internal static void vraagnummer()
    {
        // The prompt text is built before min may be rewritten below, so it keeps the bound the
        // caller gave.
        _SmallBasicProgram.vraaglang = (((_SmallBasicProgram.vraag + (" (" 
                        + (_SmallBasicProgram.min + "-"))) 
                    + (_SmallBasicProgram.max + ")")));
        Microsoft.SmallBasic.Library.TextWindow.WriteLine("");
        Microsoft.SmallBasic.Library.TextWindow.WriteLine(_SmallBasicProgram.vraaglang);
        // From here on the lower bound used by the check is -1 instead of 0, and min stays -1
        // after the call returns.
        if ((_SmallBasicProgram.min == 0)) {
            _SmallBasicProgram.min = -1;
        }
        _SmallBasicProgram.invoer = Microsoft.SmallBasic.Library.TextWindow.ReadNumber();
        // Rejects values below min, values above max, and values with a fractional part, which
        // fail to equal their floor.
        while (((Primitive.ConvertToBoolean(_SmallBasicProgram.invoer < _SmallBasicProgram.min) 
                    || Primitive.ConvertToBoolean(_SmallBasicProgram.invoer > _SmallBasicProgram.max)) 
                    || Primitive.ConvertToBoolean(_SmallBasicProgram.invoer != Microsoft.SmallBasic.Library.Math.Floor(_SmallBasicProgram.invoer)))) {
            Microsoft.SmallBasic.Library.TextWindow.WriteLine("");
            Microsoft.SmallBasic.Library.TextWindow.WriteLine((("Invalid input: " + _SmallBasicProgram.invoer)));
            // The same prompt is printed again with the rejected value shown just above it.
            Microsoft.SmallBasic.Library.TextWindow.WriteLine(_SmallBasicProgram.vraaglang);
            _SmallBasicProgram.invoer = Microsoft.SmallBasic.Library.TextWindow.ReadNumber();
        }
    }
}
