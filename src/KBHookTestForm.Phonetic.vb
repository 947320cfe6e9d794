Partial Public Class KBHookTestForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one Latin key, or the word "bksp", and sends the matching Assamese text to the
    ''' active window through SendKeys. When a key changes what earlier keys produced, the method
    ''' first sends {BS} and then the combined form. Each count of {BS} below therefore has to match
    ''' the number of characters the earlier keys sent: one for most keys, three for X and G. The
    ''' method reads preBionj, preBionjflag, preCha, previousChar, maspreCha, rflag and r_kar. It
    ''' sets curBionj and r_kar, and raises di_live before sending replacement text.
    ''' </summary>
    Public Sub DENA(ByVal key_Char As String)

        ' isVowel compares the lower-cased key, so A, E, I, O and U count as vowels too. ToLower
        ' is called on key_Char before any other test, so a key_Char of Nothing raises a
        ' NullReferenceException here.
        Dim isVowel As Boolean
        isVowel = key_Char.ToLower = "a" Or key_Char.ToLower = "e" Or key_Char.ToLower = "i" Or key_Char.ToLower = "o" Or key_Char.ToLower = "u"


        ' A vowel key, in either case, sets curBionj to 0. Every other key except "bksp" sets it
        ' to 1. The punctuation keys just below then override this value.
        If isVowel = True Then
            ' curBionj becomes history only when redo copies it into preBionj at the end of the
            ' call. Until then preBionj still holds the previous key's class, and every rule below
            ' compares against that value, not this one.
            curBionj = 0
        Else
            ' "bksp" leaves curBionj as it was, so the class of the previous key still governs the
            ' tests further down.
            If key_Char = "bksp" Then
            Else
                ' Keys with no rule of their own, such as digits, also land here. They send
                ' nothing, but they are recorded as consonants, so a vowel typed right after one
                ' becomes a vowel sign, and they clear r_kar in the consonant branch below.
                curBionj = 1
            End If
        End If

        ' The danda records class 0, so a vowel typed next comes out as an independent letter: .,
        ' e gives । then এ.
        If key_Char = "." Then
            curBionj = 0
            SendKeys.Send("।")
        ElseIf key_Char = "~" Then
            ' Setting curBionj to 1 makes the next key act as if it follows a consonant. It is
            ' also what routes this key into the consonant branch, where the t~ rule is checked.
            curBionj = 1
            ' Unlike `, no zero-width non-joiner follows this hasanta, so it is free to join with
            ' a consonant typed next.
            SendKeys.Send("্")

        ElseIf key_Char = "`" Then
            ' Recording class 0 makes a vowel after ` come out as an independent letter; `, i
            ' gives the hasanta pair and then ই.
            curBionj = 0
            ' This sends two characters, the hasanta and a zero-width non-joiner. When a backspace
            ' follows `, one extra {BS} is sent to match.
            SendKeys.Send("্" & ChrW(&H200C))
        ElseIf key_Char = "<" Then
            ' < gives ৃ in one key, the same sign that the r, r, i sequence produces after a
            ' consonant. Because it records class 0, a vowel typed next is sent as an independent
            ' letter.
            curBionj = 0
            SendKeys.Send("ৃ")
        End If
        ' A vowel key right after a consonant becomes a vowel sign. The keys ., ` and < also set
        ' curBionj to 0 and arrive here, but they match no case, and their text was already sent
        ' above.
        If preBionj = 1 And curBionj = 0 Then

            ' "a" sends nothing, because the consonant on screen already carries the inherent
            ' vowel. A second a is turned into া by the double-vowel rules below.
            Select Case key_Char.ToLower
                Case "a"
                Case "e"
                    ' Unicode stores this vowel sign after its consonant in logical order, even
                    ' though it is drawn on the left, so sending it after the consonant already on
                    ' screen is enough: k, e gives কে.
                    SendKeys.Send("ে")
                Case "i"
                    ' With r_kar at 1, the ৰ before the two r keys was joined as ্ৰ, so there is
                    ' one more character to clear. After k, r, r the screen holds ক্ৰৰ, and three
                    ' backspaces leave ক for the vowel to attach to.
                    If r_kar = 0 Then
                        ' rflag chooses between the vowel sign ৃ (1) and the independent ঋ (0).
                        ' Both first remove the two ৰ that the r keys sent.
                        If rflag = 1 And preCha = "r" And previousChar = "r" And key_Char.ToLower = "i" Then
                            ' Example n, r, r, i: n has no ra-phala rule, so r_kar stays 0 and the
                            ' screen holds নৰৰ. rflag is the class of n, which is 1, so two
                            ' backspaces leave ন and ৃ attaches to give নৃ.
                            di_live = True
                            SendKeys.Send("{BS}")
                            SendKeys.Send("{BS}")

                            SendKeys.Send("ৃ")

                        ElseIf rflag = 0 And preCha = "r" And previousChar = "r" And key_Char.ToLower = "i" Then
                            ' Example a, r, r, i: rflag holds the class of a, which is 0, so the
                            ' ৰৰ after অ is cleared and ঋ is sent, giving অঋ.
                            di_live = True
                            SendKeys.Send("{BS}")
                            SendKeys.Send("{BS}")
                            SendKeys.Send("ঋ")
                        Else
                            ' Any other i after a consonant gives ি, including i after a single r:
                            ' k, i gives কি and r, i gives ৰি.
                            SendKeys.Send("ি")
                        End If

                    ElseIf r_kar = 1 Then
                        ' Reached only while r_kar is 1, and only the ra-phala merges further down
                        ' ever set it to 1.
                        If rflag = 1 And preCha = "r" And previousChar = "r" And key_Char.ToLower = "i" Then
                            di_live = True
                            SendKeys.Send("{BS}")
                            SendKeys.Send("{BS}")
                            SendKeys.Send("{BS}")
                            SendKeys.Send("ৃ")

                        ElseIf rflag = 0 And preCha = "r" And previousChar = "r" And key_Char.ToLower = "i" Then
                            di_live = True
                            SendKeys.Send("{BS}")
                            SendKeys.Send("{BS}")
                            SendKeys.Send("{BS}")
                            SendKeys.Send("ঋ")
                        Else
                            ' Example k, r, i: ক্ৰ, then ক্ৰি. The rri test fails here because
                            ' preCha is k, not r.
                            SendKeys.Send("ি")
                        End If
                    End If
                Case "o"
                    ' Example k, o, i: কো, then কোই from the independent branch, which the o, i
                    ' rule below replaces with কৈ.
                    SendKeys.Send("ো")
                Case "u"
                    ' Example k, u, u: কু, then কুউ, then কূ once the u, u rule below removes both
                    ' characters.
                    SendKeys.Send("ু")
            End Select
        Else

            ' This branch is reached for every consonant key, and for a vowel that does not follow
            ' a consonant. Vowels that arrive here come out as independent letters.
            If key_Char.ToLower = "a" Then
                ' The test lower-cases the key, so A also sends অ here. The double-vowel rules
                ' below compare key_Char exactly, so they merge lowercase vowels only.
                SendKeys.Send("অ")
            End If

            If key_Char.ToLower = "i" Then
                ' When it follows i or o, the ই sent here is the second character of an i, i or o,
                ' i pair, and the double-vowel rules below replace both characters.
                SendKeys.Send("ই")
            End If
            If key_Char.ToLower = "e" Then
                ' The second e of k, e, e arrives here, because the first e recorded class 0. This
                ' এ is then removed together with the ে by the e, e rule below.
                SendKeys.Send("এ")
            End If
            If key_Char.ToLower = "u" Then
                ' উ here is the character that the u, u and o, u rules below remove together with
                ' the one before it.
                SendKeys.Send("উ")
            End If
            If key_Char.ToLower = "o" Then
                ' With no consonant before it, the ও sent here starts an o, i or o, u pair; the
                ' second vowel then sends ই or উ, and both characters are replaced.
                SendKeys.Send("ও")
            End If
            If key_Char.ToLower = "k" Then
                ' The previous r sent ৰ. One backspace removes it, and the consonant is sent with
                ' ৰ্ in front; for example r, k gives ৰ্ক. Most consonants below repeat this
                ' pattern.
                If previousChar = "r" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৰ্ক")
                Else
                    SendKeys.Send("ক")
                End If
            End If
            ' Only lowercase g sends গ; capital G is the separate জ্ঞ key. The n, g and N, g rules
            ' further down replace this গ along with the letter before it.
            If key_Char = "g" Then
                If previousChar = "r" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৰ্গ")
                Else
                    SendKeys.Send("গ")
                End If
            End If

            ' G sends জ্ঞ, three characters. The nG rule and the backspace handling both depend on
            ' that length.
            If key_Char = "G" Then
                ' Example r, G: ৰ is replaced by ৰ্জ্ঞ, which is ৰ্ followed by the three
                ' characters of জ্ঞ.
                If previousChar = "r" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৰ্জ্ঞ")
                Else
                    SendKeys.Send("জ্ঞ")
                End If
            End If
            ' C also sends চ, so it takes part in any c rule that lower-cases the key. The c, h
            ' rule further down, however, tests previousChar for lowercase c only.
            If key_Char.ToLower = "c" Then
                If previousChar = "r" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৰ্চ")
                Else
                    SendKeys.Send("চ")
                End If
            End If

            ' Only lowercase j sends জ, and no test in this method handles J, so J sends nothing
            ' while it is still recorded as a consonant.
            If key_Char = "j" Then
                If previousChar = "r" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৰ্জ")
                Else
                    SendKeys.Send("জ")
                End If
            End If
            ' T gives ট, and lowercase t, further down, gives ত; with h after them they become ঠ
            ' and থ.
            If key_Char = "T" Then
                If previousChar = "r" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৰ্ট")
                Else
                    SendKeys.Send("ট")
                End If
            End If

            ' D gives ড and lowercase d gives দ; with h after them they become ঢ and ধ.
            If key_Char = "D" Then
                If previousChar = "r" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৰ্ড")
                Else
                    SendKeys.Send("ড")
                End If
            End If
            ' Example d, d: দ, then দদ, which the d rules further down replace with দ্দ.
            If key_Char = "d" Then
                If previousChar = "r" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৰ্দ")
                Else
                    SendKeys.Send("দ")
                End If
            End If
            ' The ৰ sent here is the character that the next consonant's previousChar = "r" rule
            ' removes with its single backspace.
            If key_Char = "r" Then
                ' With no consonant before it, nothing later in the call replaces this ৰ: a, r
                ' gives অৰ. After a consonant, k, r is turned into ক্ৰ by the ra-phala rules.
                SendKeys.Send("ৰ")
            End If

        End If

        ' These consonant tests sit outside the branch above but run on every call. A consonant
        ' key always has curBionj at 1, so it never reaches the vowel-sign Select.
        If key_Char = "h" Then
            ' Example r, h: ৰ is replaced by ৰ্হ. The aspirate rules further down then find
            ' previousChar r and match nothing, so ৰ্হ stays.
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্হ")
            Else
                SendKeys.Send("হ")
            End If
        End If
        ' n gives ন, which the g, G, t, d, c, j and other rules further down may merge with the
        ' key that follows; r, n gives ৰ্ন.
        If key_Char = "n" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ন")
            Else
                SendKeys.Send("ন")
            End If
        End If
        ' N gives ণ; N, g later becomes ঙ, and N, N becomes ণ্ণ.
        If key_Char = "N" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ণ")
            Else
                SendKeys.Send("ণ")
            End If
        End If
        ' t gives ত; t, h later becomes থ, t, ~ becomes ৎ, and t, t becomes ত্ত.
        If key_Char = "t" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ত")
            Else
                SendKeys.Send("ত")
            End If
        End If

        ' P sends প as well, but the rules further down compare previousChar and key_Char with
        ' lowercase p only, so P takes part in no joined or aspirated form.
        If key_Char = "p" Or key_Char = "P" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্প")
            Else
                SendKeys.Send("প")
            End If
        End If
        ' F also sends ফ, but the ra-phala and joining rules further down test previousChar for
        ' lowercase f only.
        If key_Char.ToLower = "f" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ফ")
            Else
                SendKeys.Send("ফ")
            End If
        End If
        ' b and B both send ব; only a lowercase b before h becomes ভ.
        If key_Char = "b" Or key_Char = "B" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ব")
            Else
                SendKeys.Send("ব")
            End If
        End If
        ' m and M both send ম; m before p, b or n joins as ম্প, ম্ব or ম্ন further down.
        If key_Char = "m" Or key_Char = "M" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ম")
            Else
                SendKeys.Send("ম")
            End If
        End If

        ' z and Z send the full letter য; the y key below sends the sign ্য instead when a
        ' consonant comes before it.
        If key_Char = "z" Or key_Char = "Z" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্য")
            Else
                SendKeys.Send("য")
            End If
        End If

        ' R has no r-prefix rule, so r, R leaves ৰড় on screen.
        If key_Char = "R" Then
            SendKeys.Send("ড়")
        End If

        ' l in either case sends ল, but as the key that follows another, only lowercase l joins,
        ' so k, l gives ক্ল.
        If key_Char.ToLower = "l" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ল")
            Else
                SendKeys.Send("ল")
            End If
        End If
        ' v and w, in either case, send ৱ; the joining rules further down accept only lowercase v
        ' or w as the key.
        If key_Char.ToLower = "v" Or key_Char.ToLower = "w" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ৱ")
            Else
                SendKeys.Send("ৱ")
            End If
        End If

        ' x sends শ, the same letter that s, h produces, and several joins below give the same
        ' result after either: x, n and s, h, n both give শ্ন.
        If key_Char = "x" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্শ")
            Else
                SendKeys.Send("শ")
            End If
        End If
        ' X sends ক্ষ, three characters. The X, N rule, the X, m rule and the backspace handling
        ' all depend on that length.
        If key_Char = "X" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ক্ষ")
            Else
                SendKeys.Send("ক্ষ")
            End If
        End If
        ' After a consonant, y becomes the sign ্য; otherwise it becomes য়. Because ্য is two
        ' characters, a backspace after y with preBionjflag at 1 sends one extra {BS}.
        If key_Char = "y" Then
            ' preBionj is the previous key's class, so k, y gives ক্য while a, y gives অয়.
            If preBionj = 1 Then
                SendKeys.Send("্য")
            ElseIf preBionj = 0 Then
                SendKeys.Send("য়")
            End If
        End If

        ' H sends the visarga, and as a non-vowel key it is recorded with class 1.
        If key_Char = "H" Then
            SendKeys.Send("ঃ")
        End If
        ' s gives স; s, h later becomes শ, and s before k, t, p, b, m, n, s or v joins as স্ক, স্ত
        ' and so on.
        If key_Char = "s" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্স")
            Else
                SendKeys.Send("স")
            End If
        End If

        ' S gives ষ; S before k, T, p, N or m joins as ষ্ক, ষ্ট, ষ্প, ষ্ণ or ষ্ম further down.
        If key_Char = "S" Then
            If previousChar = "r" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("ৰ্ষ")
            Else
                SendKeys.Send("ষ")
            End If
        End If
        ' These are the double-vowel rules. With preBionjflag at 1 they send vowel signs; with 0
        ' they send independent vowels. For a, a: if the first a followed a consonant it sent
        ' nothing, and the second one came out as অ in the branch above, so one backspace then া.
        ' Every other pair left two characters, so it takes two backspaces; for example i, i after
        ' a consonant gives ি then ই, which is replaced by ী.
        If curBionj = 0 Then
            ' preBionj 0 means the previous key also had class 0, which every pair below requires.
            ' A vowel right after a consonant has preBionj 1 and skips these rules; only the vowel
            ' after it can merge.
            If preBionj = 0 Then
                If preBionjflag = 1 And previousChar = "a" And key_Char = "a" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("া")
                ElseIf preBionjflag = 0 And previousChar = "a" And key_Char = "a" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("আ")
                ElseIf preBionjflag = 1 And previousChar = "i" And key_Char = "i" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ী")
                ElseIf preBionjflag = 1 And previousChar = "e" And key_Char = "e" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ী")
                ElseIf preBionjflag = 0 And previousChar = "i" And key_Char = "i" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঈ")
                ElseIf preBionjflag = 1 And previousChar = "u" And key_Char = "u" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ূ")
                ElseIf preBionjflag = 0 And previousChar = "u" And key_Char = "u" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঊ")
                ElseIf preBionjflag = 1 And previousChar = "o" And key_Char = "i" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৈ")
                ElseIf preBionjflag = 0 And previousChar = "o" And key_Char = "i" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঐ")
                ElseIf preBionjflag = 1 And previousChar = "o" And key_Char = "u" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ৌ")
                ElseIf preBionjflag = 0 And previousChar = "o" And key_Char = "u" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঔ")

                End If
            End If
        Else
            ' These are the aspirate rules. h has just sent হ, so two backspaces remove it along
            ' with the previous consonant before the aspirated letter is sent. Example k, h: ক,
            ' then কহ, then খ.
            If key_Char = "h" And preBionj = 1 Then

                ' After n or N, the g has already been merged into ং or ঙ, which is one character.
                ' This rule is skipped for that case, because replacing the last two characters
                ' with ঘ would delete that nasal together with হ.
                If previousChar = "g" Then

                    If preCha = "n" Or preCha = "N" Then
                    Else
                        ' Example g, h: গ, then গহ, then ঘ.
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঘ")
                    End If

                End If
                ' Example c, h: চ, then চহ, then ছ.
                If previousChar = "c" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ছ")
                End If

                ' T, h gives ঠ and t, h gives থ the same way: the consonant and the হ just sent
                ' are both cleared.
                If previousChar = "T" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঠ")
                End If

                If previousChar = "t" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("থ")
                End If

                ' D, h gives ঢ and d, h gives ধ.
                If previousChar = "D" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঢ")
                End If

                If previousChar = "d" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ধ")
                End If

                ' p, h gives ফ, the letter the f key sends, so p, h, r and f, r both end as ফ্ৰ.
                If previousChar = "p" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ফ")
                End If

                ' Example b, h: ব, then বহ, then ভ.
                If previousChar = "b" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ভ")
                End If

                If previousChar = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("খ")
                End If

                ' s, h gives শ, the letter the x key sends directly.
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ")
                End If
                ' j, h gives ঝ.
                If previousChar = "j" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঝ")
                End If

                If previousChar = "R" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঢ়")
                End If


            End If
            ' N sent ণ and g sent গ, and both give way to ঙ. The pair n, g gives ং instead,
            ' through the rule below.
            If previousChar = "N" And key_Char = "g" And preBionj = 1 Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("{BS}")
                SendKeys.Send("ঙ")
            End If


            ' Example n, g: ন, then নগ, then ং. The gh, gr, gd, gn, gl and gw rules later check
            ' preCha for n or N and leave this ং as it is, and the g, g and g, m rules likewise
            ' change nothing after n.
            If previousChar = "n" And key_Char = "g" And preBionj = 1 Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("{BS}")
                SendKeys.Send("ং")

            End If
            ' Four backspaces: three for জ্ঞ, which G has just sent, and one for the ন sent by n.
            ' The result is a single ঞ.
            If previousChar = "n" And key_Char = "G" And preBionj = 1 Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("{BS}")
                SendKeys.Send("{BS}")
                SendKeys.Send("{BS}")
                SendKeys.Send("ঞ")
            End If

            ' t sent ত and ~ sent ্. Both are removed before ৎ is sent.
            If previousChar = "t" And key_Char = "~" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("{BS}")
                SendKeys.Send("ৎ")
            End If


            ' These are the ra-phala rules. r sent ৰ, so two backspaces remove it along with the
            ' consonant before the joined form is sent. Setting r_kar to 1 records that the screen
            ' now ends in consonant, ্, ৰ; the rri rule above uses this for its third backspace.
            If key_Char = "r" And preBionj = 1 Then
                ' Example k, r: ক, then কৰ, which two backspaces turn into ক্ৰ.
                If previousChar = "k" Then
                    di_live = True
                    r_kar = 1
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ৰ")
                End If
                ' After n or N nothing is merged here, and r_kar is neither set nor cleared,
                ' because the r_kar = 0 line belongs to the Else of the enclosing test.
                If previousChar = "g" Then 'গ্ৰ
                    If preCha = "n" Or preCha = "N" Then

                    Else
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("গ্ৰ")
                    End If

                End If
                If previousChar = "j" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("জ্ৰ")
                End If
                ' r after a consonant with no case here, such as n or l, keeps the plain ৰ and
                ' leaves r_kar unchanged: n, r stays নৰ.
                If previousChar = "T" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ট্ৰ")
                End If

                If previousChar = "b" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ব্ৰ")
                End If
                If previousChar = "m" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ম্ৰ")
                End If

                If previousChar = "f" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ফ্ৰ")
                End If
                ' For gh, dh and the other two-key letters, the screen holds a single aspirated
                ' letter, and preCha picks which one. The last test reads previousChar, which is
                ' always h inside this block, so a plain h falls through to হ্ৰ.
                If previousChar = "h" Then
                    ' Example g, h, r: ঘ, then ঘৰ, which two backspaces turn into ঘ্ৰ.
                    If preCha = "g" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঘ্ৰ")
                    ElseIf preCha = "d" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ধ্ৰ")
                    ElseIf preCha = "s" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("শ্ৰ")
                    ElseIf preCha = "k" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("খ্ৰ")
                    ElseIf preCha = "p" Then
                        ' p, h, r gives ফ্ৰ, the same as f, r above.
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ফ্ৰ")
                    ElseIf preCha = "b" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ভ্ৰ")
                    ElseIf preCha = "R" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ়্ৰ")
                    ElseIf preCha = "c" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ছ্ৰ")
                    ElseIf preCha = "j" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঝ্ৰ")
                    ElseIf preCha = "D" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ্ৰ")
                    ElseIf preCha = "t" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("থ্ৰ")
                    ElseIf preCha = "T" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঠ্ৰ")
                    ElseIf previousChar = "h" Then
                        r_kar = 1
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("হ্ৰ")
                    End If


                End If
                ' s, r gives স্ৰ, while s, h, r gives শ্ৰ through the h case above.
                If previousChar = "s" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্ৰ")
                End If
                If previousChar = "t" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ত্ৰ")
                End If
                If previousChar = "d" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("দ্ৰ")
                End If
                If previousChar = "D" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ড্ৰ")
                End If
                If previousChar = "p" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("প্ৰ")
                End If

                ' x, r gives শ্ৰ, the same result as s, h, r.
                If previousChar = "x" Then

                    r_kar = 1
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ্ৰ")
                End If

            Else
                ' Any consonant key other than r, and any r that does not follow a consonant,
                ' clears r_kar. Vowel keys never reach this line, so r_kar is still set when the
                ' rri check runs.
                r_kar = 0
            End If

            ' k joins after k, l, s or S, and after N, g; n, k has no case and stays নক.
            If key_Char = "k" And preBionj = 1 Then
                ' The Ng rule has already turned the screen into ঙ, and this k has just sent ক.
                ' Both are replaced by ঙ্ক.
                If preCha = "N" And previousChar = "g" Then 'ঙ্ক
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঙ্ক")
                End If

                ' Example k, k: ক, then কক, then ক্ক.
                If previousChar = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ক")
                End If
                If previousChar = "l" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ল্ক")
                End If
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্ক")
                End If
                If previousChar = "S" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ষ্ক")
                End If

            End If

            If key_Char = "g" And preBionj = 1 Then
                ' Example d, g: দ, then দগ, then দ্গ.
                If previousChar = "d" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("দ্গ")
                End If
                If previousChar = "R" Then ' ড়্গ
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ড়্গ")
                End If
                If previousChar = "g" Then
                    ' After N the screen holds ঙ and this key's গ, which become ঙ্গ. After n
                    ' nothing changes, and ংগ stays on screen.
                    If preCha = "N" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঙ্গ")
                    ElseIf preCha = "n" Then
                    Else
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        ' Example g, g with no n before: গ, then গগ, then গ্গ.
                        SendKeys.Send("গ্গ")
                    End If

                End If


            End If
            If key_Char = "G" And preBionj = 1 Then
                ' By the time this runs, the nG rule above has already handled this same key, so
                ' the screen ends in চ then ঞ. Two backspaces remove both, and চ্ঞ replaces them.
                ' Example c, n, G: চ, then চন, then চনজ্ঞ, then চঞ, then চ্ঞ.
                If previousChar = "n" And preCha = "c" Then 'চ্ঞ
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("চ্ঞ")
                End If
            End If

            If key_Char.ToLower = "c" And preBionj = 1 Then

                ' c sends চ in either case at the top of the method, so both cases are accepted
                ' for the previous key.
                If previousChar.ToLower = "c" Then
                    ' Example c, c: চ, then চচ, then চ্চ; C, c and c, C give the same.
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("চ্চ")
                End If

                ' x, c gives শ্চ, the same result as s, h, c below.
                If previousChar = "x" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ্চ")
                End If
                ' The pair n, G has already become ঞ, which is one character, so c needs only two
                ' backspaces here. The next test handles n followed directly by c.
                If preCha = "n" And previousChar = "G" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঞ্চ")
                End If
                ' n, c gives ঞ্চ directly, so n, c and n, G, c end the same.
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঞ্চ")
                End If
                ' Example s, h, c: শ, then শচ, then শ্চ.
                If previousChar = "h" And preCha = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ্চ")
                End If

            End If
            ' j joins after j, b or n, and n, G, j also gives ঞ্জ because G has already become ঞ.
            If key_Char = "j" And preBionj = 1 Then
                If previousChar = "j" Then

                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("জ্জ")

                End If
                If preCha = "n" And previousChar = "G" Then 'ঞ্জ
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঞ্জ")
                End If
                If previousChar = "b" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ব্জ")
                End If
                ' Example n, j: ন, then নজ, then ঞ্জ.
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ঞ্জ")
                End If

            End If

            If key_Char = "T" And preBionj = 1 Then
                ' k sends ক in either case, so K before T also gives ক্ট.
                If previousChar.ToLower = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ট")
                End If
                ' n, T gives ন্ট, and N, T gives ণ্ট below.
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ন্ট")


                End If

                ' Example T, T: ট, then টট, then ট্ট.
                If previousChar = "T" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ট্ট")

                End If
                If previousChar = "N" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ণ্ট")

                End If
                ' Example l, T: ল, then লট, then ল্ট.
                If previousChar = "l" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ল্ট")

                End If
                ' S, T gives ষ্ট.
                If previousChar = "S" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ষ্ট")

                End If

                ' p, T gives প্ট.
                If previousChar = "p" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("প্ট")

                End If
            End If


            ' D joins only after N or D; n, D has no case and stays নড.
            If key_Char = "D" And preBionj = 1 Then

                ' Example N, D: ণ, then ণড, then ণ্ড.
                If previousChar = "N" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ণ্ড")

                End If
                ' D, D gives ড্ড.
                If previousChar = "D" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ড্ড")

                End If

            End If
            If key_Char = "N" Then

                ' Example S, N: ষ, then ষণ, then ষ্ণ.
                If previousChar = "S" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ষ্ণ")

                End If

                ' Example N, N: ণ, then ণণ, then ণ্ণ.
                If previousChar = "N" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ণ্ণ")

                End If
                ' X sent ক্ষ, which is three characters, and N has just sent ণ. Four backspaces
                ' clear both before ক্ষ্ণ is sent. The X, m rule further down uses the same count.
                If previousChar = "X" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ষ্ণ")
                End If

                ' The aspirated letter is already on screen as one character, and preCha picks
                ' which one it is. Any other preCha is treated as a plain h, which gives হ্ণ. The
                ' same selection is repeated for n, b, m, l, v and w below.
                If previousChar = "h" Then
                    ' Example g, h, N: ঘ, then ঘণ, then ঘ্ণ.
                    If preCha = "g" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঘ্ণ")
                    ElseIf preCha = "s" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("শ্ণ")
                    ElseIf preCha = "b" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ভ্ণ")
                    ElseIf preCha = "d" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ধ্ণ")
                    ElseIf preCha = "R" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ়্ণ")
                    ElseIf preCha = "k" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("খ্ণ")
                    ElseIf preCha = "c" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ছ্ণ")
                    ElseIf preCha = "j" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঝ্ণ")
                    ElseIf preCha = "D" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ্ণ")
                    ElseIf preCha = "p" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ফ্ণ")
                    ElseIf preCha = "t" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("থ্ণ")
                    ElseIf preCha = "T" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঠ্ণ")
                    Else
                        ' Reached for a plain h, for example a, h, N: অহ, then অহণ, then অহ্ণ. The
                        ' aspirate rules left that h alone because a vowel came before it.
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("হ্ণ")
                    End If

                End If


            End If

            ' t joins after n, s, t, p or k; K before t counts too, because previousChar is
            ' lower-cased in the last test.
            If key_Char = "t" And preBionj = 1 Then
                ' Example n, t: ন, then নত, then ন্ত.
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ন্ত")
                End If
                ' s, t gives স্ত.
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্ত")
                End If
                ' Example t, t: ত, then তত, then ত্ত.
                If previousChar = "t" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ত্ত")
                End If
                If previousChar = "p" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("প্ত")
                End If
                ' k or K, then t, gives ক্ত.
                If previousChar.ToLower = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ত")

                End If
            End If

            ' d joins after d, n, b or g, as দ্দ, ন্দ, ব্দ or গ্দ.
            If key_Char = "d" Then
                If previousChar = "d" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("দ্দ")

                End If
                ' Example n, d: ন, then নদ, then ন্দ.
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ন্দ")

                End If
                ' b, d gives ব্দ.
                If previousChar = "b" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ব্দ")

                End If

                ' This is skipped after n or N, for the same reason as gh: the g is already part
                ' of ং or ঙ.
                If previousChar = "g" Then 'গ্দ
                    If preCha = "n" Or preCha = "N" Then

                    Else
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("গ্দ")
                    End If
                End If
            End If

            If key_Char = "n" And preBionj = 1 Then
                ' After n or N the g is already part of ং or ঙ, so n, g, n stays ংন; the backspace
                ' branch lists ngn and Ngn for this.
                If previousChar = "g" Then 'গ্ন
                    If preCha = "n" Or preCha = "N" Then

                    Else
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("গ্ন")
                    End If
                End If

                ' Example n, n: ন, then নন, then ন্ন.
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ন্ন")

                End If
                ' Example t, n: ত, then তন, then ত্ন.
                If previousChar = "t" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ত্ন")

                End If

                If previousChar = "h" Then
                    If preCha = "g" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঘ্ন")
                    ElseIf preCha = "s" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("শ্ন")
                    ElseIf preCha = "b" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ভ্ন")
                    ElseIf preCha = "d" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ধ্ন")
                    ElseIf preCha = "R" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ়্ন")
                    ElseIf preCha = "k" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("খ্ন")
                    ElseIf preCha = "c" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ছ্ন")
                    ElseIf preCha = "j" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঝ্ন")
                    ElseIf preCha = "D" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ্ন")
                    ElseIf preCha = "p" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ফ্ন")
                    ElseIf preCha = "t" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("থ্ন")
                    ElseIf preCha = "T" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঠ্ন")
                    Else
                        ' Reached for a plain h, for example a, h, n: অহ, then অহন, then অহ্ন.
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("হ্ন")
                    End If


                End If

                If previousChar = "m" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ম্ন")

                End If
                ' x, n gives শ্ন, the same result as s, h, n above.
                If previousChar = "x" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ্ন")

                End If
                ' s, n gives স্ন, while s, h, n gives শ্ন through the h case above.
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্ন")

                End If
                If previousChar = "p" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("প্ন")

                End If



            End If

            ' p joins after m, l, s, S or p.
            If key_Char = "p" Then
                ' Example m, p: ম, then মপ, then ম্প.
                If previousChar = "m" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ম্প")

                End If
                If previousChar = "l" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ল্প")

                End If
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্প")

                End If
                If previousChar = "S" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ষ্প")

                End If
                ' Example p, p: প, then পপ, then প্প.
                If previousChar = "p" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("প্প")

                End If



            End If

            ' b joins after s, k, g, j, t, x, n, N, f, b, d or m, and after any letter made with
            ' h.
            If key_Char = "b" Then
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্ব")

                End If
                ' Example k, b: ক, then কব, then ক্ব.
                If previousChar = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ব")

                End If
                ' Example g, b: গ, then গব, then গ্ব.
                If previousChar = "g" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("গ্ব")

                End If
                If previousChar = "j" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("জ্ব")

                End If
                If previousChar = "t" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ত্ব")

                End If
                If previousChar = "x" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ্ব")

                End If
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ন্ব")

                End If
                If previousChar = "N" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ণ্ব")

                End If

                ' f, b gives ফ্ব; the v and w block below gives the same for f, v.
                If previousChar = "f" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ফ্ব")

                End If
                If previousChar = "b" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ব্ব")
                End If
                ' d, b gives দ্ব, the same result as d, v or d, w below.
                If previousChar = "d" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("দ্ব")
                End If
                If previousChar = "m" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ম্ব")
                End If
                If previousChar = "h" Then
                    ' Example s, h, b: শ, then শব, then শ্ব.
                    If preCha = "s" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("শ্ব")
                    ElseIf preCha = "d" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ধ্ব")
                    ElseIf preCha = "b" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ভ্ব")
                    ElseIf preCha = "R" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ়্ব")
                    ElseIf preCha = "k" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("খ্ব")
                    ElseIf preCha = "g" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঘ্ব")
                    ElseIf preCha = "c" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ছ্ব")
                    ElseIf preCha = "j" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঝ্ব")
                    ElseIf preCha = "D" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ্ব")
                    ElseIf preCha = "p" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ফ্ব")
                    ElseIf preCha = "t" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("থ্ব")
                    ElseIf preCha = "T" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঠ্ব")
                    Else
                        ' Reached for a plain h, for example a, h, b: অহ, then অহব, then অহ্ব.
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("হ্ব")
                    End If
                End If


            End If

            ' m joins after d, k, g, t, n, m, l, h, x, S, s or X.
            If key_Char = "m" Then
                ' Example d, m: দ, then দম, then দ্ম.
                If previousChar = "d" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("দ্ম")

                End If
                ' Example k, m: ক, then কম, then ক্ম.
                If previousChar = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ম")

                End If
                ' After N the result is ঙ্ম. After n nothing changes. In every other case the
                ' result is গ্ম.
                If previousChar = "g" Then 'গ্ম
                    If preCha = "N" Then

                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঙ্ম")
                    ElseIf preCha = "n" Then
                    Else

                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("গ্ম")

                    End If
                End If
                ' t, m gives ত্ম.
                If previousChar = "t" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ত্ম")

                End If
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ন্ম")

                End If
                ' Example m, m: ম, then মম, then ম্ম.
                If previousChar = "m" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ম্ম")

                End If
                If previousChar = "l" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ল্ম")

                End If
                If previousChar = "h" Then
                    ' Example s, h, m: শ, then শম, then শ্ম.
                    If preCha = "s" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("শ্ম")
                    ElseIf preCha = "b" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ভ্ম")
                    ElseIf preCha = "d" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ধ্ম")
                    ElseIf preCha = "R" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ়্ম")
                    ElseIf preCha = "k" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("খ্ম")
                    ElseIf preCha = "g" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঘ্ম")
                    ElseIf preCha = "c" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ছ্ম")
                    ElseIf preCha = "j" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঝ্ম")
                    ElseIf preCha = "D" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ্ম")
                    ElseIf preCha = "p" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ফ্ম")
                    ElseIf preCha = "t" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("থ্ম")

                    ElseIf preCha = "T" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঠ্ম")

                    Else
                        ' Reached for a plain h: a, h, m gives অহ, then অহম, then অহ্ম.
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("হ্ম")

                    End If
                End If
                If previousChar = "x" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ্ম")

                End If
                If previousChar = "S" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ষ্ম")

                End If
                ' s, m gives স্ম, while s, h, m gives শ্ম through the h case above.
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্ম")

                End If
                If previousChar = "X" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ষ্ম")

                End If
            End If

            ' l joins after f, x, p, k, g, l, b, m or h; s, l has no case and stays সল.
            If key_Char = "l" And preBionj = 1 Then
                If previousChar = "f" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ফ্ল")

                End If
                If previousChar = "x" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ্ল")

                End If
                If previousChar = "p" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("প্ল")

                End If
                ' Example k, l: ক, then কল, then ক্ল.
                If previousChar = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ল")

                End If
                ' After n or N nothing changes here, so n, g, l stays ংল; this is why the
                ' backspace branch lists ngl and Ngl.
                If previousChar = "g" Then 'গ্ল
                    If preCha = "n" Or preCha = "N" Then

                    Else
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("গ্ল")

                    End If

                End If
                ' Example l, l: ল, then লল, then ল্ল.
                If previousChar = "l" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ল্ল")

                End If
                If previousChar = "b" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ব্ল")

                End If
                If previousChar = "m" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ম্ল")

                End If
                If previousChar = "h" Then
                    ' Example b, h, l: ভ, then ভল, then ভ্ল.
                    If preCha = "s" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("শ্ল")
                    ElseIf preCha = "b" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ভ্ল")
                    ElseIf preCha = "d" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ধ্ল")
                    ElseIf preCha = "R" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ়্ল")
                    ElseIf preCha = "k" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("খ্ল")
                    ElseIf preCha = "g" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঘ্ল")
                    ElseIf preCha = "c" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ছ্ল")
                    ElseIf preCha = "j" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঝ্ল")
                    ElseIf preCha = "D" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ্ল")
                    ElseIf preCha = "p" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ফ্ল")
                    ElseIf preCha = "t" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("থ্ল")

                    ElseIf preCha = "T" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঠ্ল")

                    Else
                        ' Reached for a plain h: a, h, l gives অহ, then অহল, then অহ্ল.
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("হ্ল")
                    End If
                End If
            End If

            ' Lowercase s joins only after s, k or n.
            If key_Char = "s" Then
                ' Example s, s: স, then সস, then স্স.
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্স")

                End If
                ' k, s gives ক্স.
                If previousChar = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্স")

                End If
                ' Example n, s: ন, then নস, then ন্স.
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ন্স")

                End If


            End If
            If key_Char = "R" Then
                If previousChar = "R" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ড়্ড়")
                End If

            End If

            ' Only lowercase v or w is tested here, though the send above accepts either case.
            ' Each case sends the same conjunct as the matching case of the b block, so s, v and
            ' s, b both give স্ব.
            If key_Char = "v" Or key_Char = "w" Then
                If previousChar = "f" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ফ্ব")

                End If
                If previousChar = "s" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("স্ব")

                End If
                ' Example k, w: ক, then কৱ, then ক্ব.
                If previousChar = "k" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ক্ব")

                End If
                ' After n or N nothing changes, so n, g, w stays ংৱ; the backspace branch lists
                ' ngw and Ngw for this.
                If previousChar = "g" Then 'গ্ব
                    If preCha = "n" Or preCha = "N" Then

                    Else
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("গ্ব")

                    End If
                End If
                If previousChar = "j" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("জ্ব")

                End If
                If previousChar = "t" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ত্ব")

                End If
                ' d, v gives দ্ব, the same as d, b above.
                If previousChar = "d" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("দ্ব")

                End If
                If previousChar = "h" Then
                    ' Example d, h, w: ধ, then ধৱ, then ধ্ব.
                    If preCha = "d" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ধ্ব")
                    ElseIf preCha = "s" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("শ্ব")
                    ElseIf preCha = "b" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ভ্ব")
                    ElseIf preCha = "R" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ়্ব")
                    ElseIf preCha = "k" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("খ্ব")
                    ElseIf preCha = "g" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঘ্ব")
                    ElseIf preCha = "c" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ছ্ব")
                    ElseIf preCha = "j" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঝ্ব")
                    ElseIf preCha = "D" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঢ্ব")
                    ElseIf preCha = "p" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ফ্ব")
                    ElseIf preCha = "t" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("থ্ব")
                    ElseIf preCha = "T" Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("ঠ্ব")
                    Else
                        ' Reached for a plain h: a, h, w gives অহ, then অহৱ, then অহ্ব.
                        di_live = True
                        SendKeys.Send("{BS}")
                        SendKeys.Send("{BS}")
                        SendKeys.Send("হ্ব")

                    End If
                End If
                If previousChar = "x" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("শ্ব")

                End If
                ' n, v gives ন্ব, and N, v gives ণ্ব.
                If previousChar = "n" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ন্ব")

                End If
                If previousChar = "N" Then
                    di_live = True
                    SendKeys.Send("{BS}")
                    SendKeys.Send("{BS}")
                    SendKeys.Send("ণ্ব")

                End If


            End If
        End If

        ' lastTwoKeys is preCha followed by previousChar, and lastThreeKeys puts maspreCha in front
        ' of lastTwoKeys. The backspace rules below match against these strings.
        lastTwoKeys = preCha + previousChar
        ' Both strings are computed on every call, before redo shifts the history, so neither
        ' includes the current key: after k, h, a backspace sees lastTwoKeys "kh". Init and Init2
        ' clear both strings.
        lastThreeKeys = maspreCha + lastTwoKeys
        ' The backspace branch. Each rule here may send extra {BS} or call Undo, and what runs
        ' depends on the last two or three keys.
        If key_Char = "bksp" Then
            ' These three-key sequences were built in two merging steps. Each one gets one {BS}
            ' here before the later steps run.
            If lastThreeKeys = "shc" Or lastThreeKeys = "nGc" Or lastThreeKeys = "nGj" Or lastThreeKeys = "nGC" Or lastThreeKeys = "Ngk" Then
                ' Example s, h, c, then a backspace: lastThreeKeys is "shc", so this {BS} is sent
                ' and the call goes on through the rules below to the final Undo.
                di_live = True
                SendKeys.Send("{BS}")
            ElseIf lastThreeKeys = "ngg" Or lastThreeKeys = "ngl" Or lastThreeKeys = "ngr" Or lastThreeKeys = "ngw" Or lastThreeKeys = "ngm" Or lastThreeKeys = "ngd" Or lastThreeKeys = "ngn" Or lastThreeKeys = "Ngl" Or lastThreeKeys = "Ngw" Or lastThreeKeys = "Ngd" Or lastThreeKeys = "Ngn" Or lastThreeKeys = "Ngr" Then
                ' Exit Sub skips every rule below, including the final Undo and the reset of
                ' di_live, so the history moves back by exactly one key. Each listed sequence ends
                ' in a key whose merge was skipped because n or N came two keys earlier, so that
                ' key left one plain character: n, g, l leaves ংল. Ngg and Ngm are absent because
                ' after N those keys do merge, into ঙ্গ and ঙ্ম.
                Undo(key_Char)
                Exit Sub
            End If
            ' ` sent two characters, the hasanta and the zero-width non-joiner, so one more {BS}
            ' is needed.
            If previousChar = "`" Then
                di_live = True
                SendKeys.Send("{BS}")
            End If

            ' This matches the two-character ্য that y sends after a consonant.
            If previousChar = "y" And preBionjflag = 1 Then
                ' Example k, y, then a backspace: preBionjflag is the class of k, which is 1,
                ' matching the two-character ্য that y sent.
                di_live = True
                SendKeys.Send("{BS}")
            End If


            ' For letters made from two keys, the last step is undone, the previous key is
            ' replayed through this method, and then one more character is removed.
            If lastTwoKeys = "sh" Or lastTwoKeys = "t~" Or lastTwoKeys = "bh" Or lastTwoKeys = "dh" Or lastTwoKeys = "Ng" Or lastTwoKeys = "Rh" Or lastTwoKeys = "nG" Or lastTwoKeys = "kh" Or lastTwoKeys = "gh" Or lastTwoKeys = "ch" Or lastTwoKeys = "jh" Or lastTwoKeys = "Dh" Or lastTwoKeys = "ph" Or lastTwoKeys = "ng" Or lastTwoKeys = "th" Or lastTwoKeys = "Th" Then
                ' Undo runs before the replay, so the replayed call sees previousChar, preCha and
                ' preBionj as they stood one key earlier.
                Undo(key_Char)
                ' This replays the previous key through the same method. Because the key is not
                ' "bksp", that call ends in redo rather than Undo.
                DENA(previousChar)
                ' The nested DENA call above ends by setting di_live to False. It is set again
                ' here, after that call, so the extra backspace is sent with di_live True.
                di_live = True
                SendKeys.Send("{BS}")


            ElseIf preBionj = 1 And preBionjflag = 1 Then
                ' This branch is taken only when both of the last two keys had class 1, the case
                ' in which the joining rules above can have merged them into one conjunct.
                Dim word As String
                ' One extra {BS} is sent if the last two keys form a pair listed in zukta_khar.
                ' Exit For stops at the first match, so a pair listed twice still counts only
                ' once.
                For Each word In zukta_khar
                    If lastTwoKeys = word Then
                        di_live = True
                        SendKeys.Send("{BS}")
                        Exit For


                    End If
                Next
            End If
            ' X and G each sent three characters, so two extra backspaces are sent.
            If previousChar = "X" Or previousChar = "G" Then
                di_live = True
                SendKeys.Send("{BS}")
                SendKeys.Send("{BS}")
            End If

            ' This handles a consonant followed by a, where preCha is not a vowel. The step is
            ' undone and the a is replayed through this method.
            If previousChar = "a" And preBionjflag = 1 Then
                If preCha = "a" Or preCha = "e" Or preCha = "i" Or preCha = "o" Or preCha = "u" Then
                Else

                    ' Example k, a, then a backspace: the a sent nothing, lastTwoKeys is "ka", and
                    ' preBionjflag is the class of k, so the history is rolled back before k is
                    ' replayed.
                    Undo(key_Char)

                    DENA(previousChar)
                    ' After the replay, the eight keys h, z, f, w, v, x, S and R send no extra
                    ' {BS}, X and G send two, and every other key sends one.
                    If previousChar = "h" Or previousChar = "z" Or previousChar = "f" Or previousChar = "w" Or previousChar = "v" Or previousChar = "x" Or previousChar = "S" Or previousChar = "R" Then

                    Else
                        If previousChar = "X" Or previousChar = "G" Then
                            di_live = True
                            SendKeys.Send("{BS}")
                            SendKeys.Send("{BS}")
                        Else
                            di_live = True
                            SendKeys.Send("{BS}")
                        End If

                    End If

                End If

            End If

            ' Every backspace that gets this far ends with Undo. For the two-key letters and for
            ' the consonant-then-a case, Undo has already run once above, so it runs twice for one
            ' backspace.
            Undo(key_Char)
        Else
            ' Any other key is passed to redo. That includes the replays made from the backspace
            ' branch above.
            redo(key_Char)

        End If
        ' di_live is True only while this call sends replacement keystrokes. It is cleared here on
        ' every path except the early Exit Sub in the backspace branch.
        di_live = False
    End Sub
End Class
